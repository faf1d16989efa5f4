/*
 * Normalizes phone numbers for dialing, using country calling codes read once from an embedded CSV
 * resource. GetLandesvorwahlen caches the parsed list in a static field and returns a copy on each
 * call, so callers may change their list without touching the cache. TelefonnummerAufbereiten
 * rewrites numbers longer than ten characters into a 00 prefix for each matching code and drops a
 * zero that follows the prefix. It can then turn a leading single 0 into the 0049 prefix.
 */
using Serilog;
using IXRITRA.Logging;
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Text.RegularExpressions;

namespace IXRITRA.Funktionen
{
    public class Telefonie
    {

        private static List<string> _landesVorwahlen;
        public static List<string> GetLandesvorwahlen()
        {
            if (_landesVorwahlen == null)
            {
                using (StreamReader sr = new StreamReader(Resource.ReadManifestData<Resource>("Landesvorwahlen.csv")))
                {
                    if (sr != null)
                    {
                        var RegExStr = "[^0-9]";
                        Regex r = new Regex(RegExStr);
                        // Splits on CR and LF, drops empty lines and skips the header row, then
                        // removes every non-digit from each row, so all digit columns of a row run
                        // together.
                        _landesVorwahlen = sr.ReadToEnd()
                             .Split(new[] { '\r', '\n' })
                                 .Where(x => !string.IsNullOrEmpty(x))
                             .Skip(1) //skip headerline
                             .Select(x => Regex.Replace(x, RegExStr, ""))
                             .ToList();
                    }
                }
            }
            return new List<string>(_landesVorwahlen);
        }


        /// <summary>
        /// bereitet eine Telefonnummer für die Wählweise auf.
        /// </summary>
        /// <param name="Nummer">Telefonnummer</param>
        public static string TelefonnummerAufbereiten(string Nummer, bool BeiBedarfLandesvorwahlSetzen = true)
        {
            var logger = Funktionen.Logger.ForContext<Telefonie>();
            logger.TraceStart();

            logger.Debug("Nummer: {Nummer}; BeiBedarfLandesvorwahlSetzen: {BeiBedarfLandesvorwahlSetzen}", Nummer, BeiBedarfLandesvorwahlSetzen);

            // Only numbers longer than ten characters are compared with country codes, and
            // everything except + and digits is stripped first, e.g. "+49 (0)30 123456" becomes
            // "+49030123456".
            if (Nummer.Length > 10)
            {
                var RegExStr = "[^+0-9]";
                Nummer = Regex.Replace(Nummer, RegExStr, "");

                foreach (var s in GetLandesvorwahlen())
                {
                    if (!string.IsNullOrEmpty(s))
                    {
                        // Continuing that example with code 49: "+49" is replaced by "0049",
                        // giving "0049030123456", and the 0 at index 4 is then removed, giving
                        // "004930123456".
                        if (Nummer.StartsWith("+" + s) || Nummer.StartsWith("00" + s) || Nummer.StartsWith(s))
                        {
                            if (Nummer.StartsWith(s))
                            {
                                Nummer = "00" + Nummer;
                            }
                            if (Nummer.StartsWith("+" + s))
                            {
                                Nummer = Nummer.Replace("+" + s, "00" + s);
                            }

                            if (Nummer.Substring(("00" + s).Length, 1) == "0")
                            {
                                Nummer = Nummer.Remove(("00" + s).Length, 1);
                            }

                        }
                    }
                }
            }
            if (BeiBedarfLandesvorwahlSetzen == true)
            {
                // Numbers that already start with 00, + or #31# are left alone; any other number
                // with a leading 0 gets 0049 in its place, e.g. "030123" becomes "004930123".
                if (!Nummer.StartsWith("00") && !Nummer.StartsWith("+") && !Nummer.StartsWith("#31#"))
                {
                    if (Nummer.StartsWith("0"))
                    {
                        //wenn die Nummer mit einer 0 beginnt, neue Nummer zusammenbauen 
                        Nummer = "0049" + Nummer.Remove(0, 1);
                    }
                }
            }

            logger.Debug("Ergebnis {0}", Nummer);

            return Nummer;

        }
    }
}
