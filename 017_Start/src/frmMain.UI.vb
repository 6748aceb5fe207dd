Partial Class frmMain

    ''' <summary>The jobs of MAIN.UI (008).</summary>
    Private Sub AddUIEntries()
    End Sub

End Class
