Imports MAIN.VAR.ClassDB
Imports MAIN.VAR


Public Class ClassSharedFunctions

    ''' <summary>
    ''' Input must not be Nothing, since ToString is called on it. Longer text keeps its first 255
    ''' characters, so 300 characters give 255.
    ''' </summary>
    Public Shared Function ConvertToString255(ByVal Input As Object) As String
        ConvertToString255 = Input.ToString
        If ConvertToString255.Length > 255 Then ConvertToString255 = ConvertToString255.Substring(0, 255)
    End Function
    ''' <summary>
    ''' Characters above code 128 become numbered entities, so "é" (233) becomes "&amp;#233;". Code
    ''' 128 and below stay as they are.
    ''' </summary>
    Public Shared Function ConvertToHTML_(ByVal text As String) As String
        Dim i As Integer
        ConvertToHTML_ = text
        For i = 0 To ConvertToHTML_.Length - 1
            Select Case AscW(ConvertToHTML_.Chars(i))
                Case Is > 128
                    ' Replace changes every copy of the character in text, while the loop reads
                    ' the unchanged copy.
                    text = text.Replace(ConvertToHTML_.Chars(i), "&#" & AscW(ConvertToHTML_.Chars(i)) & ";")
            End Select
        Next
        Return text
    End Function
    Public Shared Function ConvertToHTML_back(ByVal text As String) As String
        Dim i, ip As Integer
        Dim stel As String = Nothing
        Dim source As String = text
        Dim ch As String
        ' The loop starts at 1 so the character before "#" can be checked. An "&#" with no later
        ' ";" is left as it is.
        For i = 1 To source.Length - 1
            ch = source.Chars(i)
            If ch = "#" And source.Chars(i - 1) = "&" Then
                ip = source.IndexOf(";", i + 1)
                If ip = -1 Then Continue For
                stel = source.Substring(i + 1, ip - i - 1)
            End If
            ch = "&#" & stel & ";"
            Try
                Dim chnew As String = ChrW(CInt(stel))
                text = text.Replace(ch, chnew)
            Catch
                ' A body that is no character code stays in the text as it is.
                Continue For
            End Try
        Next
        ' Named entities are decoded only after the numbered ones.
        text = text.Replace("&lt;", "<")
        text = text.Replace("&gt;", ">")
        Return text
    End Function

End Class
