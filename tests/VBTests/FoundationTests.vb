Imports Xunit

''' <summary>The shared settings the start sets, and the html/encryption helpers of O.SS.</summary>
Public Class FoundationTests

    <Fact>
    Public Sub ArgumentSplitsBracketedGroupsInOrder()
        ' Setting Argument splits the text into its bracketed groups. In order, they land in
        ' StartParameter, SendFileOriginal and SendFile, without the brackets or the spaces around
        ' them.
        MAIN.VAR.SharedVariables.Argument = " [auto] [in.xml] [out.xml] "
        Assert.Equal("auto", MAIN.VAR.SharedVariables.StartParameter)
        Assert.Equal("in.xml", MAIN.VAR.SharedVariables.SendFileOriginal)
        Assert.Equal("out.xml", MAIN.VAR.SharedVariables.SendFile)
    End Sub

    <Fact>
    Public Sub HtmlEncodingAndEncryptionRoundTrip()
        ' The text mixes accented letters with <, >, & and quotes, so encoding must change it and
        ' decoding must return it exactly.
        Dim text As String = "Žltý kôň <a> & 'b'"
        Dim stored As String = O.SS.html.ConvertToHTML_(text)
        Assert.NotEqual(text, stored)
        Assert.Equal(text, O.SS.html.ConvertToHTML_back(stored))
        Dim t As New DataTable
        t.Columns.Add("A")
        t.Rows.Add(stored)
        O.SS.html.ConvertTableHTML_back(t)
        Assert.Equal(text, t.Rows(0)(0))
        ' Only the decimal reference becomes its character here; the hex one comes back as it
        ' stands.
        Assert.Equal("a &#x41; é", MAIN.UI.ClassSharedFunctions.ConvertToHTML_back("a &#x41; &#233;"))
    End Sub

End Class
