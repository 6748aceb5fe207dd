using System;

namespace Office.Utils
{
    public class Dopl
    {
        /// <summary>
        /// Doplní text mezerami dle zadané velikosti a alignmentu, delší text zkrátí
        /// </summary>
        public static string DoplnDo(string input, int count, Boolean left)
        {
            string ret;
            // A positive len pads the text and a negative len shortens it to count characters, the
            // last three being "..." (only "..." when count is below four).
            // Equal length returns the input unchanged. Passing left=true puts the spaces after
            // the text.
            int len = count - input.Length;
            ret = input;
            if (len > 0)
                for (int i = 0; i < len; i++)
                {
                    if (left)
                        ret = ret + " ";
                    else
                        ret = " " + ret;
                }
            else
                if (len < 0)
                {
                    ret = ret.Substring(0, Math.Max(count - 3, 0));
                    ret = ret + "...";
                }
            return ret;
        }
    }
}
