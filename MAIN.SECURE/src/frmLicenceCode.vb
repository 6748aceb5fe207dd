' Dialog around the richResult control: OK saves its content to fileName and closes with
' DialogResult.OK, Save As lets richResult pick the file, and Cancel just closes.
Partial Public Class frmLicenceCode
    Inherits MAIN.UI.frmUI

    ''' <summary>
    ''' Public so a caller can point the OK save at another path before showing the form.
    ''' </summary>
    Public fileName As String = "C:\tmp.xml"

#Region " My declarations "

    Private Sub btnClose_myClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.myClick
        Try
            richResult.Save1(fileName)
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch
            ' A failed save keeps the form open with DialogResult unset.
            MsgBox(Err.Description)
        End Try
    End Sub

    Private Sub btnSaveAs_myClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSaveAs.myClick
        Try
            Dim filename As String = richResult.Save1()
            ' An empty name means nothing was saved, so no message; exceptions here are dropped
            ' silently.
            If filename.Length > 0 Then
                MsgBox(filename & " was saved.", MsgBoxStyle.Information)
            End If
        Catch
        End Try
    End Sub

    Private Sub btnCancel_myClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.myClick
        Me.Close()
    End Sub
#End Region

    Public Sub New()
        MyBase.New()

        InitializeComponent()
    End Sub

    Private Sub frmLicenceCode_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Both inner text boxes stop turning URL-like text into links.
        richResult.rtx.DetectUrls = False
        richResult.rtx2.DetectUrls = False
    End Sub
End Class
