''' <summary>
''' Empty form type that adds no members to Form.
''' </summary>
Public Class frmUIDataEdit

    Inherits System.Windows.Forms.Form

End Class
