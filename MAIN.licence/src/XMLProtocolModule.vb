Imports System.IO
Imports System.Net

Namespace Global.XMLProtocolModule.HTTP

    ''' <summary>
    ''' Sends text to a web address by HTTP POST and returns the answer. The system proxy applies
    ''' (under Mono the http_proxy environment variable).
    ''' </summary>
    Public Class POST

        ''' <summary>
        ''' Returns the response body and sets ok; on any failure ok is False and the error text is returned.
        ''' </summary>
        Public Function SendData(ByVal url As String, ByVal user As String, ByVal pass As String, ByVal timeoutSec As Integer, ByVal data As String, ByRef ok As Boolean) As String
            ok = False
            Try
                Dim req As HttpWebRequest = CType(WebRequest.Create(url), HttpWebRequest)
                req.Method = "POST"
                req.ContentType = "text/xml; charset=utf-8"
                req.Timeout = timeoutSec * 1000
                If user <> "" Then req.Credentials = New NetworkCredential(user, pass)
                Dim body As Byte() = System.Text.Encoding.UTF8.GetBytes(data)
                req.ContentLength = body.Length
                Using s As Stream = req.GetRequestStream()
                    s.Write(body, 0, body.Length)
                End Using
                Using resp As WebResponse = req.GetResponse(), r As New StreamReader(resp.GetResponseStream())
                    SendData = r.ReadToEnd()
                End Using
                ok = True
            Catch ex As Exception
                Return ex.Message
            End Try
        End Function

    End Class

End Namespace
