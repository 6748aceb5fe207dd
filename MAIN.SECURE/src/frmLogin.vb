Imports MAIN.UI

Partial Public Class frmLogin

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.myClick
        ' If Check fails, the dialog stays open and no result is set.
        If Check() = False Then
            Exit Sub
        End If
        ' The password comes from the setting AdminPassword; the login is the one the dialog offers.
        If txtLogin.Text = "Administrator" And txtPassword.Text = My.Settings.AdminPassword Then
            Me.DialogResult = DialogResult.OK
        Else
            ' A wrong password returns Cancel, like the cancel button; callers cannot tell the two
            ' apart.
            Me.DialogResult = DialogResult.Cancel
        End If
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.myClick
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmLogin_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtLogin.Text = "Administrator"
    End Sub
End Class
