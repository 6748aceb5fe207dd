' Shows a licence dialog with localized text, and lets the user open the registration form or the
' activation-code form, or launch the home page or a mail link. The constructor stores application
' details that are passed on to frmRegistration and frmActivateCode. The activation form's result
' is kept in dialoResult and becomes this dialog's own result when btnClose is clicked, so Cancel
' is reported unless activation returned something else. Clicking lblDateChange or pressing Delete
' removes a .dat file from the system directory.
Imports MAIN.VAR.SharedVariables
Imports MAIN.UI
Public Class frmLicence

    Dim pEmail, pHomePage, pAppName, pAppDir, pLicname As String
    Dim pMajor, pMinor As Integer
    ''' <summary>
    ''' Starts as Cancel and is overwritten each time the activation-code form closes, so the last
    ''' activation attempt decides the result returned through btnClose.
    ''' </summary>
    Dim dialoResult As DialogResult = DialogResult.Cancel
    Dim rm As Resources.ResourceManager

    Public Sub New(ByVal homepage As String, ByVal email As String, ByVal appname As String, ByVal appDir As String, ByVal licName As String, ByVal major As Integer, ByVal minor As Integer)

        pEmail = email
        pHomePage = homepage
        pAppName = appname
        pAppDir = appDir
        pLicname = licName
        pMajor = major
        pMinor = minor

        ' Tento hovor vyžaduje Dizajnér Windows Forms.
        InitializeComponent()

        ' Resources are looked up in the assembly that contains frmFeedBack, under the mainLicence
        ' base name.
        rm = New System.Resources.ResourceManager("MAIN.Licence.mainLicence", GetType(frmFeedBack).Assembly)

        ' GetString returns Nothing for a missing key, which would leave the label blank.
        lblLicenceInfo.Text = rm.GetString("lblLicenceInfo", Culture)
        btnClose.Caption = rm.GetString("btnClose", Culture)
        lblAskAktivationCode.Text = rm.GetString("lblAskAktivationCode", Culture)
        lblEnterRegistrationCode.Text = rm.GetString("lblEnterRegistrationCode", Culture)

        Me.Text = rm.GetString("frmLicence", Culture)
    End Sub

 

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' This handler reports Cancel even after a successful activation, unlike Button1_Click.
        DialogResult = Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    Private Sub picLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Process.Start hands the URL to the shell, which opens it with the default browser.
        System.Diagnostics.Process.Start(pHomePage)
    End Sub

    Private Sub lblWeb_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        System.Diagnostics.Process.Start(pHomePage)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.myClick
        DialogResult = dialoResult
        Close()
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        System.Diagnostics.Process.Start(pHomePage)
    End Sub

    Private Sub lblEmail_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        ' The mailto: prefix makes the shell open the default mail client addressed to pEmail.
        System.Diagnostics.Process.Start("mailto:" & pEmail)
    End Sub

    Private Sub frmLicence_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub


    Private Sub btnRegister_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim f As New frmRegistration(pAppName, pAppDir, pEmail, pLicname, pMajor, pMinor)
        f.ShowDialog()
    End Sub

    Private Sub btnCode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim f As New frmActivateCode(pLicname, pAppDir, pMajor, pMinor, pAppName)
        dialoResult = f.ShowDialog()
    End Sub

    Private Sub lblDateChange_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblDateChange.Click
        DeleteFile()
    End Sub


    Private Sub DeleteFile()
        ' If ApplicationShortCut were "App", the path would be the system directory followed by
        ' \App2.dat.
        Dim folderPath As String = Environment.SystemDirectory + "\" & ApplicationShortCut & "2.dat"
        If System.IO.File.Exists(folderPath) Then
            System.IO.File.Delete(folderPath)
        End If
    End Sub

    Private Sub frmLicence_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Delete Then
            DeleteFile()
        End If
    End Sub

    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblAskAktivationCode.LinkClicked

        Dim x As MsgBoxResult
        Dim f As New frmRegistration(pAppName, pAppDir, pEmail, pLicname, pMajor, pMinor)
        ' The registration form's result does not change dialoResult, so it does not affect what
        ' this dialog returns.
        x = f.ShowDialog()
    End Sub

    Private Sub LinkLabel3_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblEnterRegistrationCode.LinkClicked

        Dim f As New frmActivateCode(pLicname, pAppDir, pMajor, pMinor, pAppName)
        ' A cancelled second attempt replaces an earlier successful result.
        dialoResult = f.ShowDialog()
    End Sub
End Class
