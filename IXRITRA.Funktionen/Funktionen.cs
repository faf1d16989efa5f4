using IXRITRA.Logging;
using Serilog;
using System;
using System.Text.RegularExpressions;

namespace IXRITRA.Funktionen
{
    public class Funktionen
    {

        /// <summary>
        /// Copies the reference once, when the type is initialized. If SerilogExtension.Logger is
        /// replaced later, this field keeps the old logger.
        /// </summary>
        public static ILogger Logger = SerilogExtension.Logger; //globale Instant

        /// <summary>
        /// Gibt aus dem übergebenen String-Argument die Ziffern zurück, optional auch ein Komma.
        /// </summary>
        public static string ZiffernFilter(string a, bool KommaIstGültig = false)
        {
            // With the flag set, commas are kept and all other non-digits are removed; for example
            // "1.234,5 €" becomes "1234,5".
            if (a == null) return null;

            if (KommaIstGültig == true)
            {
                return Regex.Replace(a, "[^,0-9]", "");
            }
            else
            {
                return Regex.Replace(a, "[^0-9]", "");
            }
        }

    }
}
