/*
 * Turns the purchases for one serial number into a yearly maintenance bill and exports it as
 * semicolon-separated import text. Wartungskosten walks the twelve months of the current calendar
 * year and keeps a running licence count from Käufe. It prices each month with BerechneMonatsPreis
 * according to SN.ProgrammId. GetDatenzeilen then merges neighbouring months with the same label
 * and count into ranges, and the resulting Wartung sums them and writes them out in GetRng. SN and
 * Käufe must be set before Wartungskosten is called.
 */
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Linq;
using System.Text;
using IXRITRA.Funktionen.WebApi.Lizenz.Datenbank;

namespace IXRITRA.Funktionen.WebApi.Lizenz.Austausch
{
    public class SeriennummerExport
    {
        /// <summary>
        /// Monthly net price for a licence count. For GEOWert, fewer than two licences cost
        /// nothing, two cost 49, each further licence adds 19, and a floating licence adds 19 more;
        /// for example 4 licences give 49 + 2*19 = 87. GTG charges IndividualPreis once for any
        /// positive count. Fassadenauswertung and DortaNor charge it per licence. Other programs,
        /// and counts of zero or less, give 0.
        /// </summary>
        decimal BerechneMonatsPreis(int Anzahl)
        {
            if (SN.ProgrammId == Seriennummer.eProgrammId.GEOWert)
            {
                int preis = 0;
                if (Anzahl >= 2)
                {
                    preis = 49; 
                }
                if (Anzahl > 2) preis += (Anzahl - 2) * 19;

                if (SN.FloatingLizenz) preis += 19;

                return preis; 
            }
            else if (SN.ProgrammId == Seriennummer.eProgrammId.GTG)
            {
                if (Anzahl > 0)return SN.IndividualPreis;                
            } else if (SN.ProgrammId == Seriennummer.eProgrammId.Fassadenauswertung)
            {
                if (Anzahl > 0) return SN.IndividualPreis * Anzahl;
            } else if (SN.ProgrammId == Seriennummer.eProgrammId.DortaNor) {
                if (Anzahl > 0) return SN.IndividualPreis * Anzahl;
            }
            return decimal.Zero;
        }

        /// <summary>
        /// Returns a single Wartung. The months belong to DateTime.Now.Year, and Jahr is only
        /// stored in the result. The count is cumulative: with 3 licences bought earlier and 1 in
        /// March, January and February carry 3, and March to December carry 4.
        /// </summary>
        public IEnumerable<Wartung> Wartungskosten(int Jahr)
        {
            var lstWartung = new List<SeriennummerExport.Wartung>();

            var rg = new SeriennummerExport.Wartung(Jahr) { MwStSatz = "0,19" };

            List<WartungZeile> lstZeile = new List<WartungZeile>();
            DateTime Datum = new DateTime(DateTime.Now.Year, 1, 1);
            int Lizenzen = Käufe.Where(x => x.Datum < Datum).Sum(x => x.Anzahl);
            for (int i  = 0; i < 12; i++)
            {
                // dt2 is the first day of the next month, so the half-open range counts each
                // purchase in exactly one month. This also holds for December, where AddMonths
                // moves into the next January.
                var dt2 = new DateTime(Datum.Year, 1 + i, 1).AddMonths(1);
                var Neu = Käufe.Where(x => x.Datum >= (new DateTime(Datum.Year, 1 + i, 1)) && x.Datum < dt2).Sum(x => x.Anzahl);
                Lizenzen += Neu;
                decimal wert = BerechneMonatsPreis(Lizenzen);
                // Months priced at zero, such as a single non-floating GEOWert licence, get no
                // row.
                if (wert > decimal.Zero)
                {
                    lstZeile.Add(new WartungZeile() { Lizenzen = Lizenzen, Monat = (i + 1), Netto = wert });
                    if (Lizenzen == 1)
                    {
                        lstZeile.Last().Bezeichnung = "Lizenz";
                    } else
                    {
                        lstZeile.Last().Bezeichnung = "Lizenzen";
                    }
                    // A floating GEOWert licence overrides the label, so all its months fall into
                    // one group.
                    if (SN.FloatingLizenz && SN.ProgrammId == Seriennummer.eProgrammId.GEOWert)
                    {
                        lstZeile.Last().Bezeichnung = "als floating Lizenz";
                    }


                }
            }
            rg.DatenZeilen.AddRange(GetDatenzeilen(lstZeile));

            lstWartung.Add(rg);                       

            return lstWartung;
        }
        /// <summary>
        /// Groups the rows by label, in order of first appearance. Inside a group, neighbouring
        /// rows with the same count are joined into one row that spans Monat to Monat2 with summed
        /// Netto. For example, months 1–3 at 2 licences (49 each) and months 4–5 at 3 licences (68
        /// each) give 1–3 with 147 and 4–5 with 136.
        /// </summary>
        List<WartungZeile> GetDatenzeilen(List<WartungZeile> lstZeile)
        {
            List<WartungZeile> lstZeilen = new List<WartungZeile>();

            var gruppen = lstZeile.GroupBy(x => x.Bezeichnung);
            WartungZeile Ergebnis;
            foreach (var item in gruppen)
            {
                Ergebnis = new WartungZeile();
                Ergebnis.Bezeichnung = item.Key;
                foreach (var item2 in item)
                {
                    if (Ergebnis.Lizenzen ==0 || Ergebnis.Lizenzen == item2.Lizenzen)
                    {
                        Ergebnis.Lizenzen = item2.Lizenzen;
                        if (Ergebnis.Monat == 0) Ergebnis.Monat = item2.Monat;
                        Ergebnis.Monat2 = item2.Monat;
                        Ergebnis.Netto += item2.Netto;
                    } else {
                        lstZeilen.Add(Ergebnis);
                        // When the count changes, the input row itself becomes the new
                        // accumulator. Its Monat2 stays 0 until a later month with the same count
                        // extends it.
                        Ergebnis = item2;
                    }
                }
                lstZeilen.Add(Ergebnis);
            }
            return lstZeilen;
        }

        public ObservableCollection<Kauf> Käufe { get; set; }
        public ObservableCollection<Aktivierung> Aktivierungen { get; set; }
        public Seriennummer SN { get; set; }

        public class WartungZeile
        {
            public string Bezeichnung { get; set; } = "Lizenzen";
            public int Monat { get; set; } = 0;
            public int Monat2 { get; set; } = 0;

            public int Lizenzen { get; set; } = 0;

            private decimal je = 0;
            public decimal Netto { get => je;
                set => je = value;
            }
        }
        public class Wartung
        {
            public Wartung(int Jahr)
            {
                this.Jahr = Jahr;
            }
            /// <summary>
            /// Generiert eine RTF Datei, die Importiert werden kann.
            /// </summary>
            public byte[] GetRng(string ProgrammName, int Jahr, string RgNr, string emailEmpfänger)
            {
                // Writes an RParameter header (RgNr, today, today plus 14 days, MwStSatz), an
                // Empfaenger line and a heading TBS line priced 0. It then adds one TBS line per
                // row with positive Netto. The Jahr parameter hides the Jahr property. Dates and
                // month names follow the current culture, and the text is returned as UTF-8.
                var preis = this.Wartungskosten;

                //Syntax RPARAMETER;(Rechnungslegung);;(Kunden ID);(Steuerschlüssel);(RechnungsTyp)[Return];;;(RechnungsDatum);(Lieferdatum);(UstSatz);(Rabatt);(Skonto 1);(Skonto2);(Skonto3);(Skonto 4);;(Preisgruppe)
                //Syntax Empfaenger;(Empfängertyp);(Wert);(Bezeichnung);[Return]
                //Syntax TBS;(Artikelnr);(Bezeichnung);(Preis);(Menge);(Maßeinheit);(Rabatt);(UstSatz);(Lagerort);(SEPW);[Return]
                StringBuilder sb = new StringBuilder();
                sb.Append("RParameter;");
                sb.Append("0;");
                sb.Append(";");                                
                sb.Append(RgNr + ";");
                sb.Append("1;");
                sb.Append("0;");
                sb.Append(DateTime.Now.ToShortDateString() + ";");
                sb.Append(DateTime.Now.AddDays(14).ToShortDateString() + ";");
                sb.Append(MwStSatz + ";");
                sb.Append("; "); //Rabatt
                sb.Append("; "); //Skonto 1
                sb.Append(";");
                sb.Append(";");
                sb.Append(";");
                sb.Append(";");
                sb.Append("0;");
                sb.AppendLine();
                sb.Append("Empfaenger;");
                sb.Append("2;");
                sb.Append(emailEmpfänger + ";");
                sb.AppendLine();
                sb.Append("TBS;");
                sb.Append(";");
                // DatenZeilen needs at least one row, because Last() and [0] throw on an empty
                // list.
                int bis = DatenZeilen.Last().Monat;
                if (DatenZeilen.Last().Monat2 > bis) bis = DatenZeilen.Last().Monat2;
                string bezeichnung = (new DateTime(Jahr, DatenZeilen[0].Monat, 1).ToString("MMMM"))
                    + " - " + (new DateTime(Jahr, bis, 1).ToString("MMMM"));

                bezeichnung = ProgrammName + ", Abrechnungsjahr " + Jahr;
                sb.Append(@"{\b " + bezeichnung.Trim() + "};");
                sb.Append("0;");
                sb.Append("1;");
                sb.Append(";");
                sb.Append(MwStSatz + ";");
                sb.Append("GEOWert;");
                sb.Append(";");

                foreach (var item in DatenZeilen)
                {
                    if (item.Netto > decimal.Zero)
                    {
                        sb.AppendLine();
                        sb.Append("TBS;");
                        sb.Append(";");
                        string ItemBezeichnung =(new DateTime(Jahr, item.Monat, 1).ToString("MMMM"));
                        // Monat2 is 0 or equal to Monat for a single month, so only a real range
                        // gets a second month name.
                        if (item.Monat2 > item.Monat)
                        {
                            ItemBezeichnung += " - " + (new DateTime(Jahr, item.Monat2, 1).ToString("MMMM"));
                        }
                        ItemBezeichnung = @"{\b " + ItemBezeichnung + "}";
                        // <crlf> is written literally between the bold month label and the licence
                        // text, for example '{\b Januar - März}<crlf>2 Lizenzen'.
                        sb.Append(ItemBezeichnung + "<crlf>" + item.Lizenzen.ToString() + " " + item.Bezeichnung + ";");
                        // '#.##' keeps at most two decimals and drops trailing zeros: 147 gives
                        // '147' and 87.5 gives '87.5'. The separator follows the current culture.
                        sb.Append(item.Netto.ToString("#.##") + ";");
                        sb.Append("1;");
                        sb.Append(";");
                        sb.Append(MwStSatz + ";");
                        sb.Append("GEOWert;");
                        sb.Append(";");
                    }
                }
                return Encoding.UTF8.GetBytes( sb.ToString());
            }

            public int Jahr { get; }
            public string MwStSatz { get; set; } = "0,19";
            /// <summary>
            /// Sum of Netto over all rows, or 0 for an empty list.
            /// </summary>
            public decimal Wartungskosten { 
                get {
                    return DatenZeilen.Sum(x => x.Netto);
                } 
            }
            public List<WartungZeile> DatenZeilen { get; set; } = new List<WartungZeile>();
        }
        public override string ToString()
        {
            return SN.Beschreibung;
        }
    }
}
