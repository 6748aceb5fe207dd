/*
 * Checks O.SS.html's encoding with encryption off: encoded text holds a numeric entity, decoding
 * restores it, a stray "&#" not followed by a number stays as written, and ConvertTableHTML
 * encodes a cell as ConvertToHTML_ does.
 */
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
            // &#269; is the decimal code of č.
            Assert.Equal("R&#D č", O.SS.html.ConvertToHTML_back("R&#D &#269;"));
            Assert.Equal("R&#D", O.SS.html.ConvertToHTML_back("R&#D"));
            var t = new System.Data.DataTable();
            t.Columns.Add("A");
            t.Rows.Add("č<ž>");
            O.SS.html.ConvertTableHTML(ref t, false);
            Assert.Equal(stored, t.Rows[0][0]);
        }
        finally { O.SS.SharedVariables.UseEncryption = true; }
    }
}
