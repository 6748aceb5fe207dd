Imports MAIN.UI


Public Class frmActivateCode

    Private pAppDir As String
    Private pMajor As Integer
    Private pMinor As Integer
    Private pLicName As String
    Private pAppName As String

    Dim rm As System.Resources.ResourceManager

    Public Sub New(ByVal licName As String, ByVal appDir As String, ByVal Major As Integer, ByVal Minor As Integer, ByVal appNAme As String)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        pAppDir = appDir
        pMajor = Major
        pMinor = Minor
        pLicName = licName
        pAppName = appNAme

        txtLicence.BackColor = MAIN.UI.EPOcolors.backColorControls
        'Add any initialization after the InitializeComponent() call

        rm = New System.Resources.ResourceManager("MAIN.Licence.mainLicence", GetType(frmFeedBack).Assembly)
        lblEnterActivationCode.Text = rm.GetString("lblEnterActivationCode", MAIN.VAR.SharedVariables.Culture)
        btnClose.Caption = rm.GetString("btnClose", MAIN.VAR.SharedVariables.Culture)
        btnOK.Caption = rm.GetString("btnOK", MAIN.VAR.SharedVariables.Culture)
        Me.Text = rm.GetString("frmActivateCode", MAIN.VAR.SharedVariables.Culture)

    End Sub

    ''' <summary>
    ''' The form closes in both branches. The result is OK whenever the code checks out, even if
    ''' storing fails; in that case only the success message is skipped.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.myClick
        If CheckCode() Then
            If StoreRegistration() Then
                MAIN.UI.MessageBox.Show(rm.GetString("msgValid", MAIN.VAR.SharedVariables.Culture), msgboxLORVATRO.dlg.imInformation)
            End If
            DialogResult = DialogResult.OK

        Else
            MAIN.UI.MessageBox.Show(rm.GetString("msgNotValid", MAIN.VAR.SharedVariables.Culture), msgboxLORVATRO.dlg.imWarning)
            DialogResult = DialogResult.Cancel
        End If
        Me.Close()
    End Sub

    Public Function StoreRegistration() As Boolean
        ' 1.dat is overwritten on each activation with the licence box caption.
        Dim s As String = System.Environment.SystemDirectory & "\" & MAIN.VAR.SharedVariables.ApplicationShortCut & "1.dat"
        Try
            Dim sw As New System.IO.StreamWriter(s)
            sw.WriteLine(Me.txtLicence.Caption)
            sw.Close()

            sw = Nothing
            s = System.Environment.SystemDirectory & "\" & MAIN.VAR.SharedVariables.ApplicationShortCut & "reg.dat"

            ' Takes the part before the first hyphen; CheckCode has already required a hyphen. Any
            ' exception here or in the file calls is turned into a False result by the Catch.
            Dim txtLicenceCode As String = Me.txtLicence.Text.Substring(0, Me.txtLicence.Text.IndexOf("-"))
            Dim mCheck As Boolean = myCheck.LicenceCodeGenerated(0, txtLicenceCode)
            Dim p As String = System.Environment.SystemDirectory & "\" & MAIN.VAR.SharedVariables.ApplicationShortCut & "2.dat"
            If mCheck Then
                ' reg.dat is written only for a valid date code: while 2.dat exists, reg.dat alone passes LicenceCheck.
                If Not System.IO.File.Exists(s) Then
                    Dim fw As New System.IO.FileStream(s, System.IO.FileMode.CreateNew)
                    fw.Close()
                End If
                If System.IO.File.Exists(p) Then
                    System.IO.File.Delete(p)
                End If
            End If
            ' Returns True once 1.dat is written, whether or not the date-code check passed.
            Return True

        Catch
            Return False
        End Try

    End Function


    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.myClick
        Me.Close()
    End Sub


    Private pProductCode As String
    Private pLicenceCode As String
    Private pProductCodeDecode As String
    Private pLicenceCodeDecode As String
    Private pModule As String
    Private pTyp As String

    ''' <summary>
    ''' For example, "ABC-12XYZ" gives module "1", type "2" and product code "XYZ". At least two
    ''' characters must follow the hyphen for the Substring calls to work. The module digit is
    ''' validated but not used further in this method.
    ''' </summary>
    Private Function CheckCode() As Boolean

        Dim arrModule() As String = New String() {"0", "1", "2", "3", "4", "5", "6", "7", "8", "9"}
        Dim sCode As String = Me.txtLicence.Text
        Dim p As Integer = sCode.IndexOf("-")
        If p = -1 Then
            Return False
        End If
        pProductCode = sCode.Substring(p + 1)

        pModule = pProductCode.Substring(0, 1)
        If Array.IndexOf(arrModule, pModule) = -1 Then
            Return False
        End If
        pTyp = pProductCode.Substring(1, 1)
        If Array.IndexOf(arrModule, pTyp) = -1 Then
            Return False
        End If
        pProductCode = pProductCode.Substring(2)


        Return DecompileProductCode()
    End Function

    ''' <summary>
    ''' Integer average of the character codes. For example, "AB" gives (65+66)\2 = 65. An empty
    ''' string returns Nothing, which is 0 for an Integer.
    ''' </summary>
    Public Function GetKey(ByVal paUser As String) As Integer
        If paUser.Length = 0 Then
            GetKey = Nothing
            Exit Function
        End If
        Dim dblTemp As Integer = 0
        Dim dblTemp2 As Integer
        Dim i As Integer
        For i = 0 To paUser.Length - 1
            dblTemp += AscW(paUser(i))
        Next i
        dblTemp2 = dblTemp \ paUser.Length
        GetKey = dblTemp2
    End Function

    Private Function DecompileProductCode() As Boolean

        ' pTyp is a digit string compared with numbers, so "0" selects the disk, "1" the MAC and
        ' "2" the domain. Any other digit skips the keying step and decrypts with whatever keys
        ' HDD already holds. Each identifier is cut to 10 characters, and the disk identifier also
        ' loses its spaces.
        If pTyp = 0 Then
            If pHdd Is Nothing Then
                Dim om As New msgboxLORVATRO(msgboxLORVATRO.dlg.imError, "Bad hardisk information" & vbCrLf & "Send informations to generate product key doesn't match with PC information", pAppName)
                om.ShowDialog()
                Return False
            End If
            If pHdd.Length > 10 Then
                pHdd = pHdd.Substring(0, 10)
            End If
            pHdd = pHdd.Trim
            pHdd = pHdd.Replace(" ", "")

            HDD.CountKeys(pHdd)

        ElseIf pTyp = 1 Then
            If pMAC Is Nothing Then
                Dim oy As New msgboxLORVATRO(msgboxLORVATRO.dlg.imError, "Bad MAC information" & "Send informations to generate product key doesn't match with PC information", pAppName)
                oy.ShowDialog()
                Return False
            End If
            If pMAC.Length > 10 Then
                pMAC = pMAC.Substring(0, 10)
            End If
            HDD.CountKeys(pMAC)

        ElseIf pTyp = 2 Then
            If pDomain Is Nothing Then
                Dim om As New msgboxLORVATRO(msgboxLORVATRO.dlg.imWarning, "Bad domain information" & "Send informations to generate product key doesn't match with PC information", "")
                om.ShowDialog()
                Return False
            End If
            If pDomain.Length > 10 Then
                pDomain = pDomain.Substring(0, 10)
            End If
            HDD.CountKeys(pDomain)
        End If

        HDD.Encrypted = pProductCode
        HDD.DecryptStr()
        pProductCodeDecode = HDD.DecryptedStr

        ' Concatenates the two version numbers, so version 3.12 searches for "312" anywhere in the
        ' decrypted text.
        If pProductCodeDecode.IndexOf(pMajor & pMinor) = -1 Then
            MsgBox("No valid code for this program version ", MsgBoxStyle.Exclamation)
            Return False
        ElseIf pProductCodeDecode.IndexOf(pMajor & pMinor) <> -1 Then
            Return True
        End If
        Return False

    End Function

#Region "String Encryption"

    Private Data As New MAIN.SECURE.CAfinCrypto(17, 15)
    Private HDD As New MAIN.SECURE.CHDDCrypto(49, 12)

#End Region

#Region "informations about hardware"

    Private aHdd As New ArrayList
    Private aDomain As New ArrayList
    Private aIP As New ArrayList
    Private aMAC As New ArrayList

    Private pHdd As String
    Private pDomain As String
    Private pMAC As String

#End Region

    ''' <summary>
    ''' The hardware lists must be filled before LoadSettings, because it compares the stored values
    ''' against them.
    ''' </summary>
    Private Sub frmRegistrationCode_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        aHdd = MAIN.VAR.HDDinfo.getHDDnumber
        aIP = MAIN.VAR.HDDinfo.NET
        aMAC = MAIN.VAR.HDDinfo.MAC
        aDomain = MAIN.VAR.HDDinfo.DomainName
        LoadSettings()
    End Sub

    Private Sub LoadSettings()
        Dim tDset As New DataSet()
        Dim isBad As Boolean = False
        If System.IO.File.Exists(pAppDir & "config\registration.xml") Then
            tDset.ReadXml(pAppDir & "config\registration.xml")
            Dim oDtable As DataTable = tDset.Tables(0)
            Dim oDrow As DataRow = tDset.Tables(0).Rows(0)
            Try
                ' The disk value is kept if any local disk number starts with it; isBad is set
                ' when a match is found.
                pHdd = MAIN.SECURE.myCode.makeCode(CStr(oDrow(UCase("LORVATRO1"))), MAIN.SECURE.myCode.enm.load)
                For i As Integer = 0 To aHdd.Count - 1
                    Dim s As String = CStr(aHdd.Item(i))

                    If s.StartsWith(pHdd) Then
                        isBad = True
                    End If
                Next
                If Not isBad Then
                    pHdd = Nothing
                End If

                pDomain = MAIN.SECURE.myCode.makeCode(CStr(oDrow(UCase("LORVATRO2"))), MAIN.SECURE.myCode.enm.load)
                ' The domain and MAC values must match a list entry exactly, otherwise they are
                ' cleared.
                If aDomain.IndexOf(pDomain) = -1 Then
                    pDomain = Nothing
                End If
                pMAC = MAIN.SECURE.myCode.makeCode(CStr(oDrow(UCase("LORVATRO3"))), MAIN.SECURE.myCode.enm.load)
                If aMAC.IndexOf(pMAC) = -1 Then
                    pMAC = Nothing
                End If
            Catch
                ' An exception, such as a missing column, is only written to debug output.
                ' Identifiers not yet processed keep their earlier values.
                Debug.WriteLine(Err.Description)
            End Try

            oDtable = Nothing
        End If
        tDset.Clear()
        tDset.Dispose()
    End Sub


End Class
