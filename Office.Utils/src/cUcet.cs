using System;

namespace Office.Utils
{
    public class cUcet
    {
        /// <summary>
        /// Funkce "rozsekne" do cizich proměnných Ucet a banku z jedne promenne
        /// </summary>
        /// <param name="vstupUcet">Spojena promenna v casti ... /000</param>
        /// <param name="Ucet">Cislo uctu pred lomitkem</param>
        /// <param name="Banka">Cislo banky v poli ... /000</param>
        public static void ParseUcet(string vstupUcet, ref string Ucet, ref string Banka)
        {
            if (vstupUcet!=null)
            {
                // The account is the text before the first slash and the bank code is everything
                // after it, so "123456/0800" gives "123456" and "0800". A null input leaves both
                // refs unchanged.
                int lomitko = vstupUcet.IndexOf("/");
                Ucet = lomitko >= 0 ? vstupUcet.Substring(0, lomitko) : vstupUcet;
                Banka = lomitko >= 0 ? vstupUcet.Substring(lomitko + 1) : "";
            }
        }
    }
}
