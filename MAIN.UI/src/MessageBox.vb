''' <summary>
''' Wraps msgboxLORVATRO: Show builds one from the dialog kind and text, shows it modally, disposes
''' it and returns the chosen result.
''' </summary>
Public Class MessageBox


    Shared Function Show(ByVal Text As String, ByVal Dlg As msgboxLORVATRO.dlg) As DialogResult
        Using newmessageboxLORVATRO As New msgboxLORVATRO(Dlg, Text, "")
            Return newmessageboxLORVATRO.ShowDialog()
        End Using
    End Function
End Class
