''' <summary>
''' Declares an empty class with no base type, fields or methods.
''' </summary>
Public Class EPOpanelMenu

End Class
