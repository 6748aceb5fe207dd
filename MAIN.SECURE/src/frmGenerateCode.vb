Imports MAIN.UI

''' <summary>
''' Form that turns one machine identifier (disk number, MAC address or domain, read from a licence
''' XML) into a product code and a licence code and joins them as "licence-product" in txtResult.
''' Values flow from the XML into the private fields, then into tbUser, and from there into the keys
''' of the two crypto objects.
''' </summary>
Public Class frmGenerateCode

    Private pAppName As String
    Private pAppNameEXE As String
    Private pMajor As Integer
    Private pMinor As Integer
    ''' <summary>
    ''' Filled only by LoadDataFromLicenceXML; comType chooses which of these three values becomes
    ''' the key text in tbUser.
    ''' </summary>
    Private pDiskNumber As String
    Private pDomain As String
    Private pMacAddress As String

    ''' <summary>
    ''' Licence-code cipher. Key1 comes from the user text, Key2 from the module index, and
    ''' Decrypted holds the expiry date.
    ''' </summary>
    Private Data As CAfinCrypto = New CAfinCrypto(17, 15)
    ''' <summary>
    ''' Product-code cipher. Its keys come from the user text through CountKeys.
    ''' </summary>
    Private HDD As CHDDCrypto = New CHDDCrypto(49, 12)
    Private time As Boolean = False

    Public Sub New(ByVal AppName As String, ByVal AppNameExe As String, ByVal Major As Integer, ByVal Minor As Integer)


        pAppName = AppName
        pAppNameEXE = AppNameExe
        pMajor = Major
        pMinor = Minor

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Builds the licence code from the user text, the module and the expiry date. It writes
    ''' LaOutput and then rebuilds the combined result.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.myClick

        Data.Modul = comModule.SelectedIndex

        ' The text box itself is cut to 10 characters, so a later decode reads the same text and
        ' derives the same Key1.
        If tbUser.Text.Length > 10 Then tbUser.Text = tbUser.Text.Substring(0, 10)
        Data.Key1 = GetKey(tbUser.Text)
        ' Keeps Key2 in 0..22; for example, module index 25 gives 2.
        Data.Key2 = comModule.SelectedIndex Mod 23

        ' Converting through the short date string drops the time of day, so codes made at
        ' different times on the same day are the same.
        Data.Decrypted = CDate(dtpDate.Value.ToShortDateString)

        LaOutput.Text = Data.Encrypt

        MakeResult()
    End Sub

    ''' <summary>
    ''' Reverses Button1_Click and shows the decoded date. Key1 and Key2 must be rebuilt exactly as
    ''' when encoding, or the decoded value will not match.
    ''' </summary>
    Private Sub DecompileLicenceCode()

        Dim d As msgboxLORVATRO

        Data.Encrypted = LaOutput.Text

        Data.Modul = comModule.SelectedIndex

        If tbUser.Text.Length > 10 Then tbUser.Text = tbUser.Text.Substring(0, 10)
        Data.Key1 = GetKey(tbUser.Text)
        Data.Key2 = comModule.SelectedIndex Mod 23

        d = New msgboxLORVATRO(msgboxLORVATRO.dlg.Informace, "Decripted licence code:" + vbNewLine + Data.Decrypt, "")
        d.ShowDialog()

    End Sub

    Private Sub MakeResult()
        ' For example, licence "ABC" and product "10XYZ" give "ABC-10XYZ".
        txtResult.Text = Trim(LaOutput.Text) + "-" + Trim(tbHDDCode.Text)
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        comModule.SelectedIndex = 0
        comType.SelectedIndex = 0

        txtProductName.Text = UCase(pAppNameEXE)
        comMajor.SelectedIndex = pMajor
        comMinor.SelectedIndex = pMinor

        ' Gives the licence cipher starting keys before the first product code is generated.
        Data.Key1 = 13
        Data.Key2 = 13
        ' Generation can fail while no XML has been loaded yet; the error is written to debug
        ' output and the form still opens.
        Try
            buGenHDD_Click(Nothing, Nothing)
        Catch ex As Exception
            Debug.WriteLine(Err.Description)
        End Try

    End Sub

    ''' <summary>
    ''' Returns the integer average of the character codes. For example, "AB" gives (65+66)\2 = 65.
    ''' Empty text leaves the function result at its default of 0.
    ''' </summary>
    Public Function GetKey(ByVal paUser As String) As Integer
        Dim Pom As Integer

        If paUser.Length = 0 Then Exit Function

        For i As Integer = 0 To paUser.Length - 1
            Pom = Pom + AscW(paUser(i))
        Next

        GetKey = Pom \ paUser.Length

    End Function

    ''' <summary>
    ''' Makes the product code. The identifier chosen by comType becomes the key; it is cut to 10
    ''' characters and then loses its spaces. The product name, the major item and the minor index
    ''' are then encrypted with that key.
    ''' </summary>
    Private Sub buGenHDD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles buGenHDD.Click

        If comType.SelectedIndex = 0 Then
            tbUser.Text = pDiskNumber
        ElseIf comType.SelectedIndex = 1 Then
            tbUser.Text = pMacAddress
        ElseIf comType.SelectedIndex = 2 Then
            tbUser.Text = pDomain
        End If

        ' Truncation comes before space removal, so "12 34 567890" becomes "12 34 5678" and then
        ' "12345678", which is 8 characters.
        If tbUser.Text.Length() > 10 Then tbUser.Text = tbUser.Text.Substring(0, 10)
        tbUser.Text = tbUser.Text.Trim
        tbUser.Text = tbUser.Text.Replace(" ", "")

        tbHDDSerial.Text = txtProductName.Text & comMajor.SelectedItem & comMinor.SelectedIndex

        HDD.CountKeys(tbUser.Text)
        HDD.DecryptedStr = tbHDDSerial.Text
        HDD.Encrypt()
        ' Puts the module index and type index in front, so module 1 with type 0 gives "10"
        ' followed by the encrypted text.
        tbHDDCode.Text = comModule.SelectedIndex & comType.SelectedIndex & HDD.Encrypted

        MakeResult()

    End Sub

    ''' <summary>
    ''' Decodes tbHDDCode with keys from the current user text and shows the result.
    ''' </summary>
    Private Sub DecompileProductCode()

        Dim b As msgboxLORVATRO

        If tbUser.Text.Length > 10 Then tbUser.Text = tbUser.Text.Substring(0, 10)

        HDD.CountKeys(tbUser.Text)
        HDD.Encrypted = tbHDDCode.Text

        HDD.DecryptStr()

        b = New msgboxLORVATRO(msgboxLORVATRO.dlg.Informace, "Decompile product code:" + vbNewLine + HDD.DecryptedStr, "")
        b.ShowDialog()

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.myClick
        Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.myClick
        Me.Close()
    End Sub

    Private Sub chBoxUnlimeted_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chBoxUnlimeted.CheckedChanged
        If chBoxUnlimeted.Checked Then
            ' A fixed far-future date serves as the expiry for an unlimited licence.
            dtpDate.Value = New Date(2099, 12, 31)
        Else
            dtpDate.Value = Now
        End If
    End Sub

    Private Sub Button3_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.myClick
        DecompileLicenceCode()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.myClick
        DecompileProductCode()
    End Sub

    Private Sub comType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        buGenHDD_Click(Nothing, Nothing)
        Button1_Click(Nothing, Nothing)
    End Sub

    Private Sub comMajor_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)


        buGenHDD_Click(Nothing, Nothing)
    End Sub

    Private Sub comMinor_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        buGenHDD_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Loads the first row of the first table. Each required column is checked before it is read. A
    ''' missing column shows a message and stops, and any fields already assigned keep their new
    ''' values.
    ''' </summary>
    Private Sub LoadDataFromLicenceXML(ByVal FileXML As String)

        Dim dataLicence As DataSet
        Dim dataRecord As DataRow
        Dim dataTable As DataTable

        Dim d As msgboxLORVATRO

        If FileXML Is Nothing Then Exit Sub

        dataLicence = New DataSet
        Dim settings As New System.Xml.XmlReaderSettings
        ' DTDs are rejected and no external resources are resolved while reading.
        settings.DtdProcessing = System.Xml.DtdProcessing.Prohibit
        settings.XmlResolver = Nothing
        Using reader As System.Xml.XmlReader = System.Xml.XmlReader.Create(FileXML, settings)
            dataLicence.ReadXml(reader)
        End Using

        dataTable = dataLicence.Tables(0)

        With dataTable
            dataRecord = .Rows(0)

            If Not .Columns.Contains("LORVATRO1") Then
                MsgBox("XML file not contain LORVATRO1 column.", MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            ' Stored values are passed through myCode.makeCode with Dekrypt before use.
            pDiskNumber = myCode.makeCode(CStr(dataRecord(UCase("LORVATRO1"))), myCode.enm.Dekrypt)

            If Not .Columns.Contains("LORVATRO3") Then
                MsgBox("XML file not contain LORVATRO3 column.", MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            pMacAddress = myCode.makeCode(CStr(dataRecord(UCase("LORVATRO3"))), myCode.enm.Dekrypt)

            If Not .Columns.Contains("LORVATRO2") Then
                MsgBox("XML file not contain LORVATRO2 column.", MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            pDomain = myCode.makeCode(CStr(dataRecord(UCase("LORVATRO2"))), myCode.enm.Dekrypt)

            If Not .Columns.Contains("LICENCE") Then
                MsgBox("XML file not contain LICENCE column.", MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            lblProductName.Text = CStr(dataRecord(UCase("LICENCE")))

        End With

        If comType.SelectedIndex = 0 Then
            tbUser.Text = pDiskNumber
        ElseIf comType.SelectedIndex = 1 Then
            tbUser.Text = pMacAddress
        ElseIf comType.SelectedIndex = 2 Then
            tbUser.Text = pDomain
        End If

        If tbUser.Text.Length() > 10 Then tbUser.Text = tbUser.Text.Substring(0, 10)
        tbUser.Text = tbUser.Text.Trim
        tbUser.Text = tbUser.Text.Replace(" ", "")

        ' The product code is made first and then the licence code, so the combined result
        ' reflects both.
        buGenHDD_Click(Nothing, Nothing)
        Button1_Click(Nothing, Nothing)
    End Sub

    Private Sub btnLoadXML_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoadXML.myClick

        Dim FileXML As String

        FileXML = DLGopen()
        LoadDataFromLicenceXML(FileXML)

    End Sub

    Public Enum enm_open
        dialog
        non_dialog
    End Enum

    ''' <summary>
    ''' Returns the chosen path. It returns Nothing when the dialog is cancelled or the file does
    ''' not exist, and the loader then exits at once.
    ''' </summary>
    Private Function DLGopen() As String

        Dim dlg As OpenFileDialog = New OpenFileDialog

        dlg.CheckFileExists = True
        dlg.CheckPathExists = True
        dlg.AddExtension = True
        dlg.DefaultExt = "*.xml"
        dlg.Filter = "XML files (*.xml)|*.xml|All files (*.*)|*.*"

        If dlg.ShowDialog() <> Windows.Forms.DialogResult.OK Then
            DLGopen = Nothing
            Exit Function
        End If

        If Not IO.File.Exists(dlg.FileName) Then
            Dim b As New msgboxLORVATRO(msgboxLORVATRO.dlg.Chyba, "Wrong load file name.", "")
            b.ShowDialog()
            Return Nothing
        End If

        DLGopen = dlg.FileName

    End Function

    Private Sub comModule_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Zmena()
    End Sub

    ''' <summary>
    ''' Regenerates both codes so txtResult follows the current major and minor selection.
    ''' </summary>
    Private Sub Zmena()

        tbHDDSerial.Text = txtProductName.Text & comMajor.SelectedItem & comMinor.SelectedItem

        buGenHDD_Click(Nothing, Nothing)
        Button1_Click(Nothing, Nothing)
    End Sub

    Private Sub comMajor_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comMajor.SelectedIndexChanged
        Zmena()
    End Sub

    Private Sub comMinor_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comMinor.SelectedIndexChanged
        Zmena()
    End Sub

    Private Sub comModule_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comModule.SelectedIndexChanged

    End Sub

    Private Sub comType_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comType.SelectedIndexChanged

    End Sub


    ''' <summary>
    ''' Asks frmLicenceCode for a file and loads it only when that dialog returns OK.
    ''' </summary>
    Private Sub btnUseClipBoard_myClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUseClipBoard.myClick
        Dim x As frmLicenceCode
        Dim y As Windows.Forms.DialogResult

        x = New frmLicenceCode
        y = x.ShowDialog

        If y <> Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If

        LoadDataFromLicenceXML(x.fileName)

    End Sub

End Class
