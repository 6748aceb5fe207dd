Imports Microsoft.VisualBasic

''' <summary>
''' Integer arithmetic modulo aDimension; VB Mod keeps the dividend's sign, so results stay in
''' 0..aDimension-1 only for non-negative operands.
''' </summary>
Public Class CGrupa
    Protected aDimension As Integer
    Public Sub New(ByVal paDimension As Integer)
        Me.aDimension = paDimension
    End Sub
    Public Function Mul(ByVal paOne As Integer, ByVal paTwo As Integer) As Integer
        Return (paOne * paTwo) Mod Me.aDimension
    End Function
    Public Function Add(ByVal paOne As Integer, ByVal paTwo As Integer) As Integer
        Return (paOne + paTwo) Mod Me.aDimension
    End Function
    ''' <summary>
    ''' Linear search for the multiplicative inverse, e.g. Inv(2) = 12 with modulus 23 because 24
    ''' mod 23 = 1; returns 0 when none exists, as for 0 or a multiple of the modulus.
    ''' </summary>
    Public Function Inv(ByVal paOne As Integer) As Integer
        Dim i As Integer
        For i = 1 To (Me.aDimension - 1)
            If Me.Mul(paOne, i) = 1 Then
                Return i
            End If
        Next
        Return 0
    End Function
    Public Property Dimension() As Integer
        Get
            Return Me.aDimension
        End Get
        Set(ByVal Value As Integer)
            Me.aDimension = Value
        End Set
    End Property
End Class

''' <summary>
''' Encodes a date-time, to the minute, as an affine cipher over its digits modulo 23, prefixed with
''' a position-weighted checksum that Decrypt verifies.
''' </summary>
Public Class CAfinCrypto
    Inherits CAbstrCrypto
    Protected aKey1 As Integer
    Protected aKey2 As Integer
    Protected aGrupa As CGrupa
    Protected aCRC As Integer
    Protected aModul As Integer
    Public Sub New(ByVal paKey1 As Integer, ByVal paKey2 As Integer)
        Me.aKey1 = paKey1
        Me.aKey2 = paKey2
        ' The modulus is fixed at 23, so each cipher value 0..22 becomes one letter A..W.
        Me.aGrupa = New CGrupa(23)
    End Sub
    Public Property Modul() As Integer
        Get
            Return Me.aModul
        End Get
        Set(ByVal Value As Integer)
            Me.aModul = Value
        End Set
    End Property
    Public Property CRC() As Integer
        Get
            Return Me.aCRC
        End Get
        Set(ByVal Value As Integer)
            Me.aCRC = Value
        End Set
    End Property
    Public Property Key1() As Integer
        Get
            Return Me.aKey1
        End Get
        Set(ByVal Value As Integer)
            Me.aKey1 = Value
        End Set
    End Property
    Public Property Key2() As Integer
        Get
            Return Me.aKey2
        End Get
        Set(ByVal Value As Integer)
            Me.aKey2 = Value
        End Set
    End Property
    ''' <summary>
    ''' Builds the ten digits ddMMyyHHmm, e.g. 5 March 2024 09:07 gives 0503240907; with keys 2 and
    ''' 3, digit 0 becomes (2*0+3) mod 23 = 3, letter D, and digit 5 becomes 13, letter N.
    ''' </summary>
    Public Overrides Function Encrypt() As String


        ' CRC accumulates inside the loop below, so it is reset before each encoding of a reused
        ' object.
        Me.CRC = 0

        Dim i As Integer
        Dim code As Integer
        Dim code2 As Integer

        Dim tempStr As String

        Dim forConversion As String = Me.aDecrypted.ToString().Trim()

        Dim next2 As String = Me.aDecrypted.Day.ToString()
        Dim year2 As String

        If next2.Length = 1 Then
            Me.aEncrypted = "0"
        Else

            Me.aEncrypted = ""
        End If

        Me.aEncrypted += next2
        
        next2 = Me.aDecrypted.Month.ToString()

        If next2.Length = 1 Then
            Me.aEncrypted += "0"
        End If

        Me.aEncrypted += next2

        year2 = Me.aDecrypted.Year.ToString()

        next2 = ""

        ' Takes the third and fourth characters of the year string, the last two digits of a
        ' four-digit year.
        next2 = Me.aDecrypted.Year.ToString().Chars(2) + Me.aDecrypted.Year.ToString().Chars(3)

        If next2.Length = 1 Then
            Me.aEncrypted += "0"
        End If

        Me.aEncrypted += next2

        next2 = Me.aDecrypted.Hour.ToString()

        If next2.Length = 1 Then
            Me.aEncrypted += "0"
        End If

        Me.aEncrypted += next2

        next2 = Me.aDecrypted.Minute.ToString()

        If next2.Length = 1 Then
            Me.aEncrypted += "0"
        End If

        Me.aEncrypted += next2

        tempStr = Me.aEncrypted

        Me.aEncrypted = ""
        i = 0

        ' Runs ten times, indexes 0 to 9, one per digit of tempStr.
        While (True)

            code = Me.GetCode(tempStr.Chars(i))
            code2 = Me.aGrupa.Add(Me.aGrupa.Mul(Me.aKey1, code), Me.aKey2)

            Me.aEncrypted += ChrW(code2 + 65)

            ' The checksum adds each letter's value times its 1-based position; Decrypt recomputes
            ' the same sum.
            Me.CRC += Me.GetCode(ChrW(code2 + 65)) * (i + 1)

            i += 1

            If i > 9 Then Exit While

        End While

        code2 = Me.aKey2

        ' Str puts a leading space before a non-negative number, so Trim removes it before the
        ' checksum is prepended.
        Me.aEncrypted = Str(CRC).Trim() + aEncrypted

        Return Me.aEncrypted

    End Function
    ''' <summary>
    ''' Returns the rebuilt date text; on a wrong length, an unreadable checksum or a checksum
    ''' mismatch it returns the fixed sentinel DateTime converted to a string.
    ''' </summary>
    Public Overrides Function Decrypt() As String

        ' Accepts only 13 characters: a three-digit checksum followed by ten letters.
        If aEncrypted.Length <> 13 Then
            aDecrypted = New DateTime(631139040000000000)
            Return aDecrypted
        End If

        Dim dateDimension As Integer = 3
       

        Dim i As Integer
        Dim code As Integer

        Dim tempStr As String = ""

        Dim atReverseNumberKey As Integer
        Dim atReverseNumberKey2 As Integer
        Dim calculateCRC As Integer
        Dim storedCRC As Integer

        atReverseNumberKey = Me.aGrupa.Inv(Me.aKey1)
        ' Pairing the inverse with 23 - Key2 lets one Mul and Add compute inv*(y - Key2) mod 23
        ' without negative operands; with keys 2 and 3, letter D (3) gives Add(Mul(12,3)=13,
        ' Mul(12,20)=10) = 23 mod 23 = 0, digit 0.
        atReverseNumberKey2 = Me.aGrupa.Mul(atReverseNumberKey, Me.aGrupa.Dimension - Me.Key2)

        calculateCRC = 0
        Try
            storedCRC = CInt(Me.aEncrypted.Substring(0, 3))
        Catch
            aDecrypted = New DateTime(631139040000000000)
            Return aDecrypted
        End Try

        ' The ten letters sit at indexes 3..12, after the checksum prefix.
        For i = 0 + dateDimension To 9 + dateDimension

            code = Asc(Me.aEncrypted.Chars(i)) - 65
            
            code = Me.aGrupa.Add(Me.aGrupa.Mul(atReverseNumberKey, code), atReverseNumberKey2)

            tempStr += GetChar(code)
            ' These separators rebuild the text as dd. MM. 20yy HH:mm, e.g. 05. 03. 2024 09:07,
            ' with the century fixed at 20.
            If i = 1 + dateDimension Or i = 3 + dateDimension Then tempStr += ". "
            If i = 3 + dateDimension Then tempStr += "20"
            If i = 5 + dateDimension Then tempStr += " "
            If i = 7 + dateDimension Then tempStr += ":"

            ' Subtracting dateDimension gives the same weights 1..10 that Encrypt used.
            calculateCRC += Me.GetCode(Me.aEncrypted.Chars(i)) * (i + 1 - dateDimension)
        Next

        If calculateCRC <> storedCRC Then
            aDecrypted = New DateTime(631139040000000000)
        Else
            Try
                Return tempStr
            Catch
                aDecrypted = New DateTime(631139040000000000)
            End Try
        End If

        Return aDecrypted

    End Function
    ''' <summary>
    ''' Digits map to 0..9 and capital letters to 0..25; any other character gives -1.
    ''' </summary>
    Public Function GetCode(ByVal paChar As Char) As Integer
        Select Case paChar
            Case "0"c To "9"c
                Return AscW(paChar) - AscW("0"c)
            Case "A"c To "Z"c
                Return AscW(paChar) - AscW("A"c)
        End Select
        Return -1
    End Function
    Public Function GetChar(ByVal paInt As Integer) As Char
        Return ChrW(paInt + AscW("0"c))
    End Function
End Class
