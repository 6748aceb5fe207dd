Imports Microsoft.VisualBasic

Public Class CEasyCrypto
    Inherits CAbstrCrypto

    ''' <summary>
    ''' Writes each field plus one through Str, whose leading space separates the numbers; 5 March
    ''' 2024 09:07:30 becomes " 6 4 2025 10 8 31".
    ''' </summary>
    Public Overrides Function Encrypt() As String

        Me.aEncrypted = Str(Me.aDecrypted.Day + 1)

        Me.aEncrypted += Str(Me.aDecrypted.Month + 1)
        Me.aEncrypted += Str(Me.aDecrypted.Year + 1)

        Me.aEncrypted += Str(Me.aDecrypted.Hour + 1)
        Me.aEncrypted += Str(Me.aDecrypted.Minute + 1)
        Me.aEncrypted += Str(Me.aDecrypted.Second + 1)
        Return Me.aEncrypted

    End Function

    Public Overrides Function Decrypt() As String
        ' Date.Parse throws FormatException when the stored text is not a recognisable date.
        Dim decrypted As Date = Date.Parse(Me.aEncrypted)

        Me.aDecrypted.AddDays(-1)
        Me.aDecrypted.AddMonths(-1)
        Me.aDecrypted.AddYears(-1)

        Me.aDecrypted.AddMinutes(-1)
        Me.aDecrypted.AddSeconds(-1)
        Me.aDecrypted.AddHours(-1)

        Return Me.aDecrypted

    End Function
End Class
