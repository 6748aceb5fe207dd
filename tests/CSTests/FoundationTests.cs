using Xunit;

public class FoundationTests
{
    [Fact]
    public void HtmlEncodingRoundTripWithoutEncryption()
    {
        O.SS.SharedVariables.UseEncryption = false;
        try
        {
            string stored = O.SS.html.ConvertToHTML_("č<ž>");
            Assert.Contains("&#", stored);
            Assert.Equal("č<ž>", O.SS.html.ConvertToHTML_back(stored));
        }
        finally { O.SS.SharedVariables.UseEncryption = true; }
    }
}
