' Collects a user's registration details in a form and saves them, with machine-derived codes and
' version data, to config\registration.xml under the application directory; it can also post that
' file to a registration server. The constructor keeps the application name, directory, contact
' email, licence name and version numbers in private fields that the later methods read. On Load
' the form refills its text boxes from an existing registration.xml. Both buttons call WriteXML:
' save-and-close then closes with a Cancel result, while send calls myMail, which posts the saved
' file and falls back to badOffice so the user can mail it by hand, and then closes with Yes.
Partial Public Class frmRegistration

    Private pAppName As String
    Private pAppDir As String
    Private pEmail As String
    Private pLicName As String
    ''' <summary>
    ''' Used only to open frmRegistrationCode; the version that WriteXML records comes from the
    ''' entry assembly instead.
    ''' </summary>
    Private pMajor, pMInor As Integer
    ''' <summary>
    ''' Created in the constructor and used there to load captions for VAR.SharedVariables.Culture.
    ''' </summary>
    Dim rm As System.Resources.ResourceManager

    Public Sub New(ByVal AppName As String, ByVal AppDir As String, ByVal Email As String, ByVal LicName As String, major As Integer, minor As Integer)
        MyBase.New()

        pAppName = AppName
        pAppDir = AppDir
        pEmail = Email
        pLicName = LicName
        pMajor = major
        pMInor = minor
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        txtName.BackColor = UI.EPOcolors.backColorControls
        TxtOrganization.BackColor = UI.EPOcolors.backColorControls
        txtAddress.BackColor = UI.EPOcolors.backColorControls
        txtCity.BackColor = UI.EPOcolors.backColorControls
        txtZip.BackColor = UI.EPOcolors.backColorControls
        txtCountry.BackColor = UI.EPOcolors.backColorControls
        txtPhone.BackColor = UI.EPOcolors.backColorControls
        txtemail.BackColor = UI.EPOcolors.backColorControls

        ' Resources are looked up in the assembly containing frmFeedBack under the base name
        ' MAIN.Licence.mainLicence; a missing key makes GetString return Nothing, so that label
        ' shows no text.
        rm = New System.Resources.ResourceManager("MAIN.Licence.mainLicence", GetType(frmFeedBack).Assembly)

        lblUser.Text = rm.GetString("lblUser", VAR.SharedVariables.Culture)
        lblOrganization.Text = rm.GetString("lblOrganization", VAR.SharedVariables.Culture)
        lblStreet.Text = rm.GetString("lblStreet", VAR.SharedVariables.Culture)
        lblTown.Text = rm.GetString("lblTown", VAR.SharedVariables.Culture)
        lblPSC.Text = rm.GetString("lblPSC", VAR.SharedVariables.Culture)
        lblCountry.Text = rm.GetString("lblCountry", VAR.SharedVariables.Culture)
        lblEmail.Text = rm.GetString("lblEmail", VAR.SharedVariables.Culture)
        lblTel.Text = rm.GetString("lblTel", VAR.SharedVariables.Culture)

        btnSaveAndClose.Caption = rm.GetString("btnSaveAndClose", VAR.SharedVariables.Culture)
        btnSendRegistrationData.Caption = rm.GetString("btnSendRegistrationData", VAR.SharedVariables.Culture)

        Me.Text = rm.GetString("frmRegistration", VAR.SharedVariables.Culture)

    End Sub

    ''' <summary>
    ''' Builds a one-row table named Organization inside a DataSet named Registration and writes it
    ''' as registration.xml. It then writes the same values as a SOAP envelope to
    ''' TEMPLATE_registration.xml.
    ''' </summary>
    Private Function WriteXML() As Boolean
        Dim address As Reflection.Assembly
        Dim ds As New DataSet()
        Dim dt As New DataTable()
        Dim dr As DataRow
        dr = dt.NewRow()
        ds.DataSetName = "Registration"
        dt.TableName = "Organization"
        address = Reflection.Assembly.GetEntryAssembly
        Dim v As Version = address.GetName.Version
        With dt
            ' Column names are the controls' Name values, so the saved element names match the
            ' text boxes and frmRegistration_Load can map them back; columns added by name alone
            ' are String columns, so numbers and dates are stored as text.
            .Columns.Add(txtName.Name)
            dr(txtName.Name) = txtName.Text
            .Columns.Add(TxtOrganization.Name)
            dr(TxtOrganization.Name) = TxtOrganization.Text
            .Columns.Add(txtAddress.Name)
            dr(txtAddress.Name) = txtAddress.Text
            .Columns.Add(txtCity.Name)
            dr(txtCity.Name) = txtCity.Text
            .Columns.Add(txtCountry.Name)
            dr(txtCountry.Name) = txtCountry.Text
            .Columns.Add(txtPhone.Name)
            dr(txtPhone.Name) = txtPhone.Text
            .Columns.Add(txtemail.Name)
            dr(txtemail.Name) = txtemail.Text
            .Columns.Add(txtZip.Name)
            dr(txtZip.Name) = txtZip.Text
            .Columns.Add("LicenceCode")
            Try
                ' If the Config lookup throws, the row records N/A so the file is still written.
                dr("LicenceCode") = Config.options.returnValue("LicenceCode")
            Catch ex As Exception
                dr("LicenceCode") = "N/A"
            End Try
            .Columns.Add("LORVATRO1")
            ' The five LORVATRO columns hold makeCode results for the first entry of each
            ' VAR.HDDinfo value and for the machine and user names; the SOAP text below repeats
            ' the same five calls.
            dr("LORVATRO1") = SECURE.myCode.makeCode(VAR.HDDinfo.getHDDnumber(0))
            .Columns.Add("LORVATRO2")
            dr("LORVATRO2") = SECURE.myCode.makeCode(VAR.HDDinfo.DomainName(0))
            .Columns.Add("LORVATRO3")
            dr("LORVATRO3") = SECURE.myCode.makeCode(VAR.HDDinfo.MAC(0))
            .Columns.Add("LORVATRO4")
            dr("LORVATRO4") = SECURE.myCode.makeCode(Environment.MachineName)
            .Columns.Add("LORVATRO5")
            dr("LORVATRO5") = SECURE.myCode.makeCode(System.Environment.UserName)
            .Columns.Add("LICENCE")
            dr("LICENCE") = pLicName
            .Columns.Add("Modul")
            dr("Modul") = 0
            .Columns.Add("Product")
            dr("Product") = pAppName
            .Columns.Add("MinorVersion")
            dr("MinorVersion") = v.Minor
            .Columns.Add("MajorVersion")
            dr("MajorVersion") = v.Major
            .Columns.Add("Build")
            dr("Build") = v.Build
            .Columns.Add("Revision")
            dr("Revision") = v.Revision
            .Columns.Add("Send")
            dr("Send") = Date.Now
            .Rows.Add(dr)
        End With
        ds.Tables.Add(dt)
        Try
            ' A failed write only shows the error text, and the method continues to the template
            ' step.
            ds.WriteXml(pAppDir + "config\registration.xml")
        Catch
            MsgBox(Err.Description)
        End Try
        ds.Clear()
        ds.Dispose()

        ' nacita sa template XML, ktoze sa odosle na server

        Dim s As String = "<?xml version=""1.0"" encoding=""utf-8""?>" & vbCrLf
        ' The same values are laid out as a SOAP envelope and saved beside the XML file; nothing
        ' in this form reads the template back.
        s += "    <soap:Envelope xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"" xmlns:xsd=""http://www.w3.org/2001/XMLSchema"" xmlns:soap=""http://schemas.xmlsoap.org/soap/envelope/"">" & vbCrLf
        s += "        <soap:Body>" & vbCrLf
        s += "            <Registration xmlns=""http://tempuri.org/WebServiceSUM/Service1"">" & vbCrLf
        s += "            <txtName>" + txtName.Text + "</txtName>" & vbCrLf
        s += "            <TxtOrganization>" + TxtOrganization.Text + "</TxtOrganization>" & vbCrLf
        s += "            <txtAddress>" + txtAddress.Text + "</txtAddress>" & vbCrLf
        s += "            <txtCity>" + txtCity.Text + "</txtCity>" & vbCrLf
        s += "            <txtCountry>" + txtCountry.Text + "</txtCountry>" & vbCrLf
        s += "            <txtPhone>" + txtPhone.Text + "</txtPhone>" & vbCrLf
        s += "            <txtemail>" + txtemail.Text + "</txtemail>" & vbCrLf
        s += "            <txtZip>" + txtZip.Text + "</txtZip>" & vbCrLf
        s += "            <LORVATRO1>" + SECURE.myCode.makeCode(VAR.HDDinfo.getHDDnumber(0)) + "</LORVATRO1>" & vbCrLf
        s += "            <LORVATRO2>" + SECURE.myCode.makeCode(VAR.HDDinfo.DomainName(0)) + "</LORVATRO2>" & vbCrLf
        s += "            <LORVATRO3>" + SECURE.myCode.makeCode(VAR.HDDinfo.MAC(0)) + "</LORVATRO3>" & vbCrLf
        s += "            <LORVATRO4>" + SECURE.myCode.makeCode(Environment.MachineName) + "</LORVATRO4>" & vbCrLf
        s += "            <LORVATRO5>" + SECURE.myCode.makeCode(System.Environment.UserName) + "</LORVATRO5>" & vbCrLf
        s += "            <LICENCE>" + pLicName + "</LICENCE>" & vbCrLf
        s += "            <Modul>0</Modul>" & vbCrLf
        s += "            <Product>" + pAppName + "</Product>" & vbCrLf
        s += "            <MinorVersion>" & v.Minor & "</MinorVersion>" & vbCrLf
        s += "            <MajorVersion>" & v.Major & "</MajorVersion>" & vbCrLf
        s += "            <Build>" & v.Build & "</Build>" & vbCrLf
        s += "            <Revision>" & v.Revision & "</Revision>" & vbCrLf
        s += "            <Send>" & Date.Now & "</Send>" & vbCrLf
        s += "            </Registration>" & vbCrLf
        s += "        </soap:Body>" & vbCrLf
        s += "    </soap:Envelope>"

        ' Passing False overwrites any previous template instead of appending to it.
        Dim swt As New IO.StreamWriter(pAppDir + "\config\TEMPLATE_registration.xml", False)
        swt.Write(s)
        swt.Close()
        ' True is returned whenever no exception escapes; an exception from the template write
        ' propagates to the calling button handler.
        Return True

    End Function

    ''' <summary>
    ''' Check must pass before anything is written; Cancel tells the caller the data was saved but
    ''' not sent, as opposed to Yes from btnRegister_Click.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSaveAndClose.myClick
        If Check() Then
            DialogResult = Windows.Forms.DialogResult.Cancel
            If WriteXML() Then
                Me.Close()
            End If
        End If
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As EventArgs)
        Me.Close()
    End Sub

    Private Sub frmRegistration_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ds As New DataSet
        ' Only an existing file is read; otherwise the boxes keep their designer values.
        If System.IO.File.Exists(pAppDir + "config\registration.xml") Then
            ds.ReadXml(pAppDir + "config\registration.xml")
            Dim dt As DataTable
            Dim dr As DataRow
            dt = ds.Tables(0)
            ' Only the first row of the first table is used, which matches the single row WriteXML
            ' writes.
            dr = ds.Tables(0).Rows(0)
            ' All assignments share one Try, so a missing column or a null value stops the filling
            ' at that field and the remaining boxes stay as they were; the error goes only to
            ' debug output.
            Try
                TxtOrganization.Text = dr(UCase(TxtOrganization.Name))
                txtAddress.Text = dr(UCase(txtAddress.Name))
                txtCity.Text = dr(UCase(txtCity.Name))
                txtCountry.Text = dr(UCase(txtCountry.Name))
                txtemail.Text = dr(UCase(txtemail.Name))
                txtName.Text = dr(UCase(txtName.Name))
                txtPhone.Text = dr(UCase(txtPhone.Name))
                txtZip.Text = dr(UCase(txtZip.Name))
            Catch
                Debug.WriteLine(Err.Description)
            End Try
            dt = Nothing
        End If
        ds.Clear()
        ds.Dispose()
    End Sub

    Private Sub btnRegister_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSendRegistrationData.myClick
        ' The form closes with Yes whether or not posting succeeds, because myMail reports its own
        ' failures.
        If WriteXML() Then
            myMail()
            Me.DialogResult = Windows.Forms.DialogResult.Yes
            Me.Close()
        End If
    End Sub

    Public Sub myMail()
        Try
            Dim response As String
            Dim FilenameAndDir As String
            ' IsQuery starts as False and is read after SendData as the success flag, so the error
            ' branch runs unless the call sets it.
            Dim post As New XMLProtocolModule.HTTP.POST
            Dim IsQuery As Boolean
            Dim sr As IO.StreamReader
            FilenameAndDir = pAppDir + "config\registration.xml"

            sr = New IO.StreamReader(FilenameAndDir)
            Dim myXML As String = sr.ReadToEnd()
            ' The saved registration.xml, not the SOAP template, is what gets posted, after
            ' passing through O.SS.html.ConvertToHTML_.
            myXML = O.SS.html.ConvertToHTML_(myXML)

            response = post.SendData("http://registration.example/myXMLTransmitter.php", "", "", 10, myXML, IsQuery)
            If IsQuery Then
                Dim x As New UI.msgboxLORVATRO(UI.msgboxLORVATRO.dlg.info, response)
                x.ShowDialog()
            Else
                Dim y As New UI.msgboxLORVATRO(UI.msgboxLORVATRO.dlg.bad, "Error - registration was not send.")
                y.ShowDialog()
                ' Both a reported failure and an exception lead to badOffice, so the user always
                ' gets the manual mail route when posting does not succeed.
                badOffice()
            End If
        Catch ex As Exception
            badOffice()
            MsgBox(Err.Description)
        End Try
    End Sub

    Public Sub StoreRegistration()
        ' Marker file in the system directory named from ApplicationShortCut plus reg.dat; only
        ' its existence matters, and the Exists check keeps CreateNew from throwing on a second
        ' call.
        Dim s As String = System.Environment.SystemDirectory + "\" + VAR.SharedVariables.ApplicationShortCut + "reg.dat"
        If Not IO.File.Exists(s) Then
            Dim fs As New IO.FileStream(s, IO.FileMode.CreateNew)
        End If
    End Sub

    ''' <summary>
    ''' Messenger, of non-complete operation
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub badOffice()
        Try
            ' Err.Description adds the text of the most recent error, if any, which is set when
            ' this is reached from myMail's Catch.
            Dim fail As New UI.msgboxLORVATRO(UI.msgboxLORVATRO.dlg.warning, "Registration form was not send." & vbCrLf & Err.Description & vbCrLf & "Please copy XML file to the body message and send.", pAppName)
            fail.ShowDialog()
            ' Opens a new mail to pEmail through the shell and then opens registration.xml with
            ' its associated program, so its content can be copied into the message.
            System.Diagnostics.Process.Start("mailto:" & pEmail)
            System.Diagnostics.Process.Start(pAppDir + "config\registration.xml")
        Catch ex As Exception
            MsgBox(Err.Description)
        End Try

    End Sub

    Private Sub btnCode_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' Passes the constructor's licence name, directory, version numbers and application name
        ' on to the code dialog, which is shown modally.
        Dim rc As New frmRegistrationCode(pLicName, pAppDir, pMajor, pMInor, pAppName)
        rc.ShowDialog()

    End Sub

    Private Sub txtPhone_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPhone.Load
    End Sub
End Class
