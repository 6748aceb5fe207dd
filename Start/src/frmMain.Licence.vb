Imports MAIN.licence
Imports MAIN.Config
Imports MAIN.SECURE
Imports V = MAIN.VAR.SharedVariables

Partial Class frmMain

    ''' <summary>
    ''' Licence, registration, activation and feedback (003), the option dialogs (004) and the login
    ''' forms and registrations grid (009). The code generator of 009 is the maker's tool: not opened here.
    ''' </summary>
    Private Sub AddLicenceEntries()
        ' Each entry is a caption followed by its handler, in that order, because AddMenu reads
        ' the list in pairs and turns the second of each pair into an Action. Each handler builds
        ' a new dialog on every click and reads the SharedVariables values at that moment, so
        ' later changes to them reach the next dialog. "Login" shows the login form's DialogResult
        ' as text in a message box rather than acting on it.
        AddMenu("Licence",
            "Licence", New Action(Sub() Call New frmLicence(V.HomePage, V.email, V.ApplicationName, V.ApplicationDir, V.LicenceName, V.VersionMajor, V.VersionMinor).ShowDialog()),
            "Registration", New Action(Sub() Call New frmRegistration(V.ApplicationName, V.ApplicationDir, V.email, V.LicenceName, V.VersionMajor, V.VersionMinor).ShowDialog()),
            "Activation code", New Action(Sub() Call New frmActivateCode(V.LicenceName, V.ApplicationDir, V.VersionMajor, V.VersionMinor, V.ApplicationName).ShowDialog()),
            "Feedback", New Action(Sub() Call New frmFeedBack().ShowDialog()),
            "Options", New Action(Sub() Call New frmOptionXMLTransmitter().ShowDialog()),
            "Options PRO", New Action(Sub() Call New frmOptionsXMLTransmitterPRO().ShowDialog()),
            "Office options", New Action(Sub() Call New frmXMLOfficeOption().ShowDialog()),
            "Login", New Action(Sub() MessageBox.Show("Login: " & New frmLogin().ShowDialog().ToString, "Login")),
            "Add login", New Action(Sub() Call New frmLoginAdd().ShowDialog()),
            "Registrations", New Action(Sub() Call New frmGridRegistration().ShowDialog()))
    End Sub

End Class
