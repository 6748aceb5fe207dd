''' <summary>
''' A dialog that hands back a folder name through FolderName. Create, by button or Enter, copies
''' the text box into it before closing, and the end button sets it to Nothing, so a caller can read
''' FolderName after the form closes and treat Nothing as cancelled.
''' </summary>
Public Class frmFolderCreate
    Inherits frmUI
    Private pFolderName As String
    Private Sub btnLORVATROEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLORVATROEnd.myClick
        FolderName = Nothing
        Me.Close()
    End Sub

    Public Property FolderName() As String
        Get
            Return pFolderName
        End Get
        Set(ByVal value As String)
            pFolderName = value
        End Set
    End Property

    Private Sub frmFind_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Enter Then
            Me.btnCreate_Click(Nothing, Nothing)
        End If
    End Sub

    Private Sub btnCreate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCreate.myClick
        FolderName = Me.txtLorvatroFolder.Text
        Me.Close()
    End Sub
End Class
