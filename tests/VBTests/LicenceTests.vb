Imports System.IO
Imports System.Reflection
Imports MAIN.licence
Imports MAIN.Config
Imports Xunit
Imports V = MAIN.VAR.SharedVariables

''' <summary>Licence gate, activation, registration and feedback (003), options (004), the POST stand-in.</summary>
Public Class LicenceTests

    ''' <summary>Runs a form's private event handler, as its button would.</summary>
    Private Shared Sub Click(ByVal form As Object, ByVal handler As String)
        ' GetMethod returns Nothing for a mistyped handler name, and Invoke then throws, so a
        ' renamed handler fails the test at once. The arguments match the sender and EventArgs a
        ' button click passes.
        form.GetType().GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form, {Nothing, EventArgs.Empty})
    End Sub

    ''' <summary>A control of a form by its name (the designer's fields are Friend).</summary>
    Private Shared Function Ctl(ByVal form As Control, ByVal name As String) As Object
        ' Find with True searches nested containers too. Index (0) throws when no control has that
        ' name.
        Return form.Controls.Find(name, True)(0)
    End Function

    ''' <summary>Runs action while a timer answers each dialog it opens: Yes/OK on our message box, close on others.</summary>
    Private Shared Sub Answering(ByVal action As Action)
        ' Our message box is confirmed through its own OK handler. Other windows are closed only
        ' when modal, so the form under test, shown modeless, stays open while the timer keeps
        ' firing.
        StartTests.Answering(Sub(f)
                                 If TypeOf f Is MAIN.UI.msgboxLORVATRO Then
                                     Click(f, "btnOK_Click")
                                 ElseIf f.Modal Then
                                     f.Close()
                                 End If
                             End Sub, action)
    End Sub

    ''' <summary>Runs test with its own trial file names and application folder, restoring both after.</summary>
    Private Shared Sub Isolated(ByVal test As Action(Of String))
        ' the code's paths use "\" (with a dialog on a failed file access): fail at once rather than hang
        Assert.True(Path.DirectorySeparatorChar = "\"c OrElse Environment.GetEnvironmentVariable("MONO_IOMAP") = "all", "run the tests with MONO_IOMAP=all")
        ' The shortcut and folder are saved first so the Finally block can restore them even when
        ' the test throws.
        Dim shortCut As String = V.ApplicationShortCut, appDir As String = V.ApplicationDir
        Dim dir As String = Path.Combine(Path.GetTempPath(), "lic" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(dir, "config"))
        ' A random eight-character suffix gives this run its own file names, such as the
        ' <shortcut>1.dat in the system directory, apart from other runs and the installed
        ' program.
        V.ApplicationShortCut = "LicTest" & Guid.NewGuid().ToString("N").Substring(0, 8)
        V.ApplicationDir = dir
        Try
            test(V.ApplicationDir)
        Finally
            ' The EPOlicense is created while the test's shortcut and folder are still set, before
            ' they are restored below.
            Dim lic As New EPOlicense
            For Each f As String In {lic.LicFile, lic.LicFileBlock, lic.LicFileReg, Environment.SystemDirectory & "\" & V.ApplicationShortCut & "1.dat"}
                ' File.Delete does nothing for a file that does not exist, so files this test
                ' never wrote don't stop the cleanup.
                File.Delete(f)
            Next
            V.ApplicationShortCut = shortCut
            V.ApplicationDir = appDir
            Directory.Delete(dir, True)
        End Try
    End Sub

    <Fact>
    Public Sub TrialGatePassesOnANewTrialAndFailsPastFreeMonth()
        Isolated(Sub(dir)
                     Dim lic As New EPOlicense
                     ' On a fresh setup the first call passes and writes the trial file.
                     Assert.True(lic.Licence())
                     Assert.True(File.Exists(lic.LicFile))
                     ' the trial file as LicenceCreate wrote it FreeMonth + 12 months ago
                     Dim start As Date = Now.AddMonths(-V.FreeMonth - 12)
                     Dim lines As New List(Of String)
                     For x As Integer = 0 To 10 : lines.Add(start.AddMonths(-x - 1).ToShortDateString) : Next
                     lines.Add(start.ToShortDateString)
                     For x As Integer = 0 To 10 : lines.Add(start.AddMonths(x + 1).ToShortDateString) : Next
                     File.WriteAllLines(lic.LicFile, lines)
                     ' passed starts True, so the assertion holds only if Licence really returned
                     ' False.
                     Dim passed As Boolean = True
                     Answering(Sub() passed = lic.Licence()) ' shows frmLicence
                     Assert.False(passed)
                     ' A failed gate leaves the block file behind.
                     Assert.True(File.Exists(lic.LicFileBlock))
                 End Sub)
    End Sub

    <Fact>
    Public Sub WrongActivationCodeIsRefused()
        Isolated(Sub(dir)
                     ' this machine registered, as frmRegistration writes it
                     Dim t As New DataTable("Organization")
                     ' The three columns hold the encoded disk number, domain name and MAC of this
                     ' machine. The activation form therefore finds the machine registered, and
                     ' the check reaches the code itself.
                     For Each c As String In {"LORVATRO1", "LORVATRO2", "LORVATRO3"} : t.Columns.Add(c) : Next
                     t.Rows.Add(MAIN.SECURE.myCode.makeCode(MAIN.VAR.HDDinfo.getHDDnumber(0)), MAIN.SECURE.myCode.makeCode(MAIN.VAR.HDDinfo.DomainName(0)), MAIN.SECURE.myCode.makeCode(MAIN.VAR.HDDinfo.MAC(0)))
                     Dim ds As New DataSet("Registration")
                     ds.Tables.Add(t)
                     ds.WriteXml(dir & "config\registration.xml")
                     Dim f As New frmActivateCode(V.LicenceName, dir, 1, 0, "Office")
                     f.Show()
                     Ctl(f, "txtLicence").Text = "123x456x-00ABCDEFGH"
                     ' A code that doesn't match this machine must be refused: Cancel, no unblock
                     ' file and no registration file.
                     Answering(Sub() Click(f, "Button1_Click"))
                     Assert.Equal(DialogResult.Cancel, f.DialogResult)
                     Assert.False(New EPOlicense().LicFileUnblock) ' no <S>1.dat written
                     Assert.False(File.Exists(New EPOlicense().LicFileReg))
                 End Sub)
    End Sub

    <Fact>
    Public Sub RegistrationXmlIsWritten()
        Isolated(Sub(dir)
                     Dim f As New frmRegistration("Office", dir, "office@example.org", V.LicenceName, 1, 0)
                     f.Show()
                     ' Each pair is a designer control name and the text typed into it.
                     For Each kv As String() In {({"txtName", "Jana Example"}), ({"TxtOrganization", "Example Ltd."}), ({"txtAddress", "Main Street 1"}),
                                                ({"txtCity", "Sample Town"}), ({"txtCountry", "SK"}), ({"txtZip", "00000"}), ({"txtemail", "jana@example.org"})}
                         Ctl(f, kv(0)).Text = kv(1)
                     Next
                     Answering(Sub() Click(f, "Button1_Click"))
                     Dim ds As New DataSet
                     ds.ReadXml(dir & "config\registration.xml")
                     Dim row As DataRow = ds.Tables("Organization").Rows(0)
                     Assert.Equal("Jana Example", row("txtName"))
                     Assert.Equal("jana@example.org", V.UserMail)
                     ' Decoding LORVATRO1 with enm.Dekrypt gives back the disk number, which shows
                     ' the xml stores the encoded form.
                     Assert.Equal(CStr(MAIN.VAR.HDDinfo.getHDDnumber(0)), MAIN.SECURE.myCode.makeCode(CStr(row("LORVATRO1")), MAIN.SECURE.myCode.enm.Dekrypt))
                 End Sub)
    End Sub

    <Fact>
    Public Sub LoginTakesOnlyTheAdministratorWithThePassword()
        ' The same password is tried with two logins; only the administrator gets OK, and any
        ' other name gets Cancel.
        For Each login As String In {"Administrator", "Bob"}
            ' Using disposes each form even when an assertion fails.
            Using f As New MAIN.SECURE.frmLogin
                f.Show()
                Ctl(f, "txtLogin").Text = login
                Ctl(f, "txtPassword").Text = "<ADMIN_PASSWORD>"
                Click(f, "btnOK_Click")
                Assert.Equal(If(login = "Bob", DialogResult.Cancel, DialogResult.OK), f.DialogResult)
            End Using
        Next
    End Sub

    <Fact>
    Public Sub OptionsSaveAndLoad()
        Isolated(Sub(dir)
                     Dim f As New frmOptionXMLTransmitter
                     f.Show()
                     Assert.Equal("Log\", CStr(Ctl(f, "savetxtLog").FileName)) ' the default of an empty options file
                     Ctl(f, "savetxtfireHost").Text = "proxy.example"
                     Ctl(f, "savetxtproxyPass").Text = "secret"
                     Answering(Sub() Click(f, "btnSave_Click"))
                     ' The proxy password is not written as plain text. A new form still shows it
                     ' as typed, so saving encodes it and loading decodes it.
                     Assert.DoesNotContain("secret", File.ReadAllText(dir & "config\options.xml"))
                     Dim g As New frmOptionXMLTransmitter
                     g.Show()
                     Assert.Equal("proxy.example", CStr(Ctl(g, "savetxtfireHost").Text))
                     Assert.Equal("secret", CStr(Ctl(g, "savetxtproxyPass").Text))
                     g.Close()

                     ' The PRO options form saves through its own handler and is read back by a
                     ' second instance.
                     Dim p As New frmOptionsXMLTransmitterPRO
                     p.Show()
                     Ctl(p, "saveChboxUseLogin").Checked = True
                     Answering(Sub() Click(p, "btnSave_myClick"))
                     Dim q As New frmOptionsXMLTransmitterPRO
                     q.Show()
                     Assert.True(CBool(Ctl(q, "saveChboxUseLogin").Checked))
                     q.Close()
                 End Sub)
    End Sub

    <Fact>
    Public Sub FavouritesFindTheirDefaultRowByUrlHash()
        Isolated(Sub(dir)
                     ' CreateXML writes the default favourites. LoadFromXML then finds the row by
                     ' the hash of the URL and fills Note from it.
                     Call New cFavorities().CreateXML()
                     Dim f As New cFavorities With {.URL = "http://203.0.113.10/WebServiceSUM/Service1.asmx"}
                     Assert.True(f.LoadFromXML(f.getHash))
                     Assert.Equal("LORVATRO_SUM", f.Note)
                 End Sub)
    End Sub

    <Fact>
    Public Sub SendDataReturnsTheAnswerOrReportsFailure()
        Dim folder As String = Path.Combine(Path.GetTempPath(), "post" & Guid.NewGuid().ToString("N"))
        ' Port 0 lets the system pick a free port, which Start returns. The server stores each
        ' request body as a file in folder and replies with Answer.
        Dim port As Integer = Stubs.RegistrationServer.Start(0, folder)
        Dim ok As Boolean
        Dim answer As String = New XMLProtocolModule.HTTP.POST().SendData("http://127.0.0.1:" & port & "/myXMLTransmitter.php", "", "", 10, "<Registration/>", ok)
        Assert.True(ok)
        Assert.Equal(Stubs.RegistrationServer.Answer, answer)
        ' Single asserts that exactly one request reached the server.
        Assert.Equal("<Registration/>", File.ReadAllText(Directory.GetFiles(folder).Single()))

        ' A listener started on port 0 and stopped again leaves a port nobody listens on. The
        ' request is refused, and SendData must report that through ok instead of throwing.
        Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        l.Start()
        Dim dead As Integer = CType(l.LocalEndpoint, Net.IPEndPoint).Port
        l.Stop()
        answer = New XMLProtocolModule.HTTP.POST().SendData("http://127.0.0.1:" & dead & "/x", "", "", 5, "x", ok)
        Assert.False(ok)
        Assert.NotEqual(Stubs.RegistrationServer.Answer, answer)
        Directory.Delete(folder, True)
    End Sub

End Class
