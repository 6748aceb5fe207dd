''' <summary>
''' Form class whose body here declares no members of its own.
''' </summary>
Public Class frmCategoryAdd

End Class
