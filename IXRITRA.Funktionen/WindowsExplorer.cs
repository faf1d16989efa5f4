using System;
using System.Diagnostics;

namespace IXRITRA.Funktionen
{
    public class WindowsExplorer
    {


        /// <summary>
        /// Öffnet den Windows Explorer und markiert das gewünschte Objekt
        /// </summary>
        /// <param name="Ziel">vollständiger Pfad zur Datei oder Ordner</param>
        public static void DateiSystemEintragSelektieren(string Ziel)
        {
            // Quotes are removed so that Ziel cannot break out of the quoted argument; null
            // selects nothing.
            System.Diagnostics.Process.Start("explorer.exe", "/select, \"" + (Ziel ?? string.Empty).Replace("\"", string.Empty) + "\"");
        }

    }
}
