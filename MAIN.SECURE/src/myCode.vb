Imports Microsoft.VisualBasic

Public Class myCode

    Public Enum enm
        Encrypt
        Dekrypt
        ' The spellings the option and licence forms use.
        CodeIt = Encrypt
        DeCodeIt = Dekrypt
        load = Dekrypt
    End Enum

    ''' <summary>Encodes text; the registration values are decoded again with Dekrypt.</summary>
    Public Shared Function makeCode(ByVal text As String) As String
        Return makeCode(text, enm.Encrypt)
    End Function


    ''' <summary>
    ''' Encrypt writes each character's code times 7 in decimal followed by x, so "AB" gives
    ''' 455x462x; Dekrypt reverses this, with 455 / 7 = 65 giving A and 462 / 7 = 66 giving B.
    ''' </summary>
    Public Shared Function makeCode(ByVal text As String, ByVal e As enm) As String
        Dim i As Integer
        Dim txtDest As String
        Dim tempStr As String = Nothing

        ' Nothing yields Nothing; any other input has its surrounding spaces trimmed before either
        ' direction runs.
        If text Is Nothing Then Return Nothing

        text = text.Trim()
        txtDest = ""

        If e = enm.Encrypt Then

            For i = 0 To text.Length - 1
                txtDest += CStr(7 * Asc(text.Chars(i)))
                txtDest += "x"
            Next
        ElseIf e = enm.Dekrypt Then
            For i = 0 To text.Length - 1
                ' Digits collect until an x closes the group, so characters after the last x
                ' produce no output character.
                If text.Chars(i) <> "x" Then
                    tempStr = tempStr + text.Chars(i)
                Else
                    txtDest += Chr(CInt(tempStr) / 7)
                    tempStr = ""
                End If
            Next
        End If

        Return txtDest

    End Function


End Class
