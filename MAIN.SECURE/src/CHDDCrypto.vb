''' <summary>
''' Encrypts a string of capital letters and digits one character at a time, mapping each to a code
''' from 0 to 35 with GetCode, combining it with Key1 and Key2 through aGrupa's Mul and Add, and
''' mapping the result back with GetChar. DecryptedStr holds the input for Encrypt and the output of
''' DecryptStr, while aEncrypted carries the result between them. Encrypt also builds a
''' position-weighted checksum in CRC. CountKeys can derive both keys from a user string before
''' either call.
''' </summary>
Public Class CHDDCrypto
    Inherits CAbstrCrypto

    '-- Members
    Protected aKey1 As Integer
    Protected aKey2 As Integer
    Protected aGrupa As CGrupa
    Protected aCRC As Integer
    Protected aModul As Integer
    Protected aDecString As String

    '-- Construction
    Public Sub New(ByVal paKey1 As Integer, ByVal paKey2 As Integer)
        aKey1 = paKey1
        aKey2 = paKey2
        ' The 36 matches the code range of GetCode: letters give 0 to 25 and digits give 26 to 35.
        aGrupa = New CGrupa(36)
    End Sub

    '-- Properties

    Public Property DecryptedStr() As String
        Get
            Return aDecString
        End Get
        Set(ByVal Value As String)
            aDecString = Value
        End Set
    End Property

    Public Property Modul() As Integer
        Get
            Return aModul
        End Get
        Set(ByVal Value As Integer)
            aModul = Value
        End Set
    End Property

    Public Property CRC() As Integer
        Get
            Return aCRC
        End Get
        Set(ByVal Value As Integer)
            aCRC = Value
        End Set
    End Property
    Public Property Key1() As Integer
        Get
            Return aKey1
        End Get
        Set(ByVal Value As Integer)
            aKey1 = Value
        End Set
    End Property

    Public Property Key2() As Integer
        Get
            Return aKey2
        End Get
        Set(ByVal Value As Integer)
            aKey2 = Value
        End Set
    End Property

    '-- Public Functions
    Public Overrides Function Encrypt() As String
        Dim vChar, ii, vCode As Integer
        Dim vDecStr As String
        ' Both the output and the checksum are reset, so each call reflects only the current
        ' DecryptedStr.
        aEncrypted = ""
        CRC = 0

        vDecStr = aDecString

        For ii = 0 To vDecStr.Length - 1
            vCode = GetCode(vDecStr.Chars(ii))
            vChar = aGrupa.Add(aGrupa.Mul(aKey1, vCode), aKey2)
            aEncrypted = aEncrypted & GetChar(vChar)
            ' Each output code is weighted by its 1-based position; for output "BA", CRC is 1×1 +
            ' 0×2 = 1.
            CRC = CRC + GetCode(GetChar(vChar)) * (ii + 1)
        Next

        aEncrypted = Me.aEncrypted
        Return aEncrypted
    End Function

    Public Function DecryptStr() As String
        Dim vCode, vChar, vK1, vK2, ii, kk As Integer
        Dim vDecStr As String
        vDecStr = ""
        Dim ll As Integer = 3
        ' DecryptStr reads aEncrypted as Encrypt left it, and reverses the step with keys built
        ' from Inv of Key1 and Dimension minus Key2.
        vK1 = aGrupa.Inv(aKey1)
        vK2 = aGrupa.Mul(vK1, aGrupa.Dimension - Key2)

        kk = 0
        For ii = 0 To aEncrypted.Length - 1
            vCode = GetCode(aEncrypted.Chars(ii))
            vCode = aGrupa.Add(aGrupa.Mul(vK1, vCode), vK2)
            vDecStr = vDecStr & GetChar(vCode)
            kk += GetCode(aEncrypted.Chars(ii)) * (ii + 1 - ll)
        Next
        aDecString = vDecStr
        Return aDecString
    End Function

    Public Function GetCode(ByVal paChar As Char) As Integer
        Select Case paChar
            Case "0"c To "9"c
                ' Digits follow the letters, so '7' gives 55 − 48 + 26 = 33, while 'C' gives 2.
                Return AscW(paChar) - AscW("0"c) + 26
            Case "A"c To "Z"c
                Return AscW(paChar) - AscW("A"c)
            Case Else
                Return -1
        End Select
    End Function

    Public Function GetChar(ByVal paInt As Integer) As Char
        ' This reverses GetCode: 33 gives 33 − 26 + 48, which is '7'.
        If paInt < 26 Then
            Return ChrW(paInt + AscW("A"c))
        Else
            Return ChrW(paInt - 26 + AscW("0"c))
        End If
    End Function

    Public Sub CountKeys(ByVal paUser As String)
        Dim ii, vKey As Integer
        vKey = 0
        paUser = paUser.ToUpper

        For ii = 0 To paUser.Length - 1
            vKey = vKey + AscW(paUser.Chars(ii))
        Next

        ' Upper-casing first means "ab" and "AB" both give 65 + 66 = 131, so Key2 is 131 Mod 36 =
        ' 23.
        Key2 = vKey Mod 36
        Key1 = 17
    End Sub

End Class
