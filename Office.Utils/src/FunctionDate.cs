/*
 * Returns the last day of the given date's month, at midnight, by going to the first of the next
 * month and back one day.
 */
using System;

namespace Office.Utils
{
    public class FunctionDate
    {
        public static DateTime LastMonthDay(DateTime d2)
        {
            d2 = d2.AddMonths(1);
            DateTime DatumDo;
            // Year and month are read after the added month, so a December input rolls into
            // January and gives December 31.
            int intAktRok = d2.Year;
            int intAktMesic = d2.Month;


            DatumDo = new DateTime(intAktRok, intAktMesic, 1);
            DatumDo = DatumDo.AddDays(-1);

            return DatumDo;
        }
    }
}
