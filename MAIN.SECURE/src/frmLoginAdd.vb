''' <summary>
''' A form built on UI.frmUI whose OK button closes it only when the inherited Check returns True,
''' while Cancel closes it unconditionally.
''' </summary>
Public Class frmLoginAdd
    Inherits UI.frmUI

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#End Region

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.myClick
        If Me.Check Then Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.myClick
        Me.Close()
    End Sub
End Class
