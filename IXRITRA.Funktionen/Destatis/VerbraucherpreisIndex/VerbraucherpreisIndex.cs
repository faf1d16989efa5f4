/*
 * Parses a semicolon-separated price-index CSV into year, month and value items, and computes
 * ratios from them. Laden keeps the raw bytes for GetCsv and fills Items in file order, which the
 * lookups rely on when they take the first or last match.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;

namespace IXRITRA.Funktionen.Destatis.VerbraucherpreisIndex
{
    public class VerbraucherpreisIndex
    {
        public List<VerbraucherpreisItem> Items { get; set; } = new List<VerbraucherpreisItem>();
        
        private byte[] _csvBytes; 
        public string GetCsv()
        {
            // Only valid on an instance created by Laden. Otherwise _csvBytes is null.
            return System.Text.Encoding.UTF8.GetString(_csvBytes, 0, _csvBytes.Length);

        }

        /// <summary>
        /// Skips the first eight lines as header, then reads rows until one contains "___"; the
        /// first data row is handled before that check. A row "2020;Januar;105,2" becomes Jahr
        /// 2020, Monat 1, Value 105.2 when the current culture uses a comma as decimal separator.
        /// Rows with fewer than three fields, or with a non-numeric third field, are skipped.
        /// </summary>
        public static VerbraucherpreisIndex Laden(byte[] b)
        {
            VerbraucherpreisIndex VI = new VerbraucherpreisIndex();
            VI._csvBytes = b;
            string content = System.Text.Encoding.UTF8.GetString(b, 0, b.Length);
            using (System.IO.StringReader reader = new System.IO.StringReader(content))
            {
                
                for (int i = 1; i <= 8; i++)
                    reader.ReadLine();

                string line = reader.ReadLine();
                do
                {

                    var lineItem = line.Split(';');
                    if (lineItem.Length > 2)
                    {
                        decimal d;
                        var bDecEinlesen = decimal.TryParse(lineItem[2], out d);
                        if (bDecEinlesen)
                            VI.Items.Add(new VerbraucherpreisItem() { Jahr = int.Parse(lineItem[0]),  Monat = GetMonat(lineItem[1]), Value = d });
                    }

                    line = reader.ReadLine();
                } while(!line.Contains("___"));

             }

            return VI;
        }

        /// <summary>
        /// Matches the German month names exactly, including case; any other text yields 0.
        /// </summary>
        private static int GetMonat (string MonatBezeichnung)
        {
            switch (MonatBezeichnung)
            {
                case "Januar": return 1;
                case "Februar": return 2;
                case "März": return 3;
                case "April": return 4;
                case "Mai": return 5;
                case "Juni": return 6;
                case "Juli": return 7;
                case "August": return 8;
                case "September": return 9;
                case "Oktober": return 10;
                case "November": return 11;
                case "Dezember": return 12;
                default: return 0;
            }
        }

        /// <summary>
        /// Berechnet die Anpassung der Instandhaltungskosten seit dem 01.10.2001 
        /// </summary>
        /// <param name="WSt"></param>
        /// <returns>Anpassungsfaktor</returns>
        public decimal GetInstandhaltungsKostenAnpassungsfaktor(DateTime WSt)
        {
            // Uses the first October 2001 value as base, and the last October value of any year
            // before WSt.Year in Items order. With 100 for October 2001 and 123.46 for the latest
            // earlier October, the factor is 1.2346, rounded to 1.235.
            decimal dNenner = this.Items.Where(x => x.Jahr == 2001 && x.Monat == 10).Select(x => x.Value).FirstOrDefault();
            decimal dZähler = this.Items.Where(x => x.Jahr < WSt.Year && x.Monat == 10).Select(x => x.Value).LastOrDefault();

            decimal dFaktor = (decimal)1 / dNenner * dZähler;

            return System.Math.Round(dFaktor, 3);
        }

        /// <summary>
        /// Berechnet den prozentuellen Anteil der preislichen Veränderung von einem Datum auf ein anderes
        /// </summary>
        /// <param name="von"></param>
        /// <param name="bis"></param>
        /// <returns></returns>
        public decimal GetPreissteigerung(DateTime von, DateTime bis)
        {
            // Returns a fraction, not a percent: values 100 at von and 105 at bis give 0.05. When
            // bis has no item, the last loaded value is used in its place.
            decimal dNenner = GetValue(von);
            decimal dZähler = GetValue(bis);
                        
            if (dZähler == 0)
                dZähler = this.Items.Last().Value;

            decimal dFaktor = dZähler / dNenner;

            dFaktor -= (decimal)1;

            return dFaktor;
        }

        public decimal GetValue(DateTime Datum)
        {
            // Returns 0 when no item matches the year and month of Datum.
            return this.Items.Where(x => x.Jahr  == Datum.Year && x.Monat == Datum.Month).Select(x => x.Value).FirstOrDefault();
        }
    }
}
