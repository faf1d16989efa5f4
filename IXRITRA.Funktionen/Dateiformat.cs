/*
 * Recognizes file formats by their leading bytes. The byte-array checks compare a fixed prefix or
 * an offset window with a known marker, and the path overload of the LiteDB check reads the file's
 * first 100 bytes and passes them to the byte-array check.
 */
using System.IO;
using System.Linq;
using System.Text;

namespace IXRITRA.Funktionen
{
    public class Dateiformat
    {

        /// <summary>
        /// Returns false for null or fewer than two bytes, otherwise compares the first two bytes
        /// with the values treated as the ZIP marker.
        /// </summary>
        public static bool IstZIP(ref byte[] b)
        {
            if (b != null)
            {
                if (b.Length >= 2)
                {
                    return (b[0] == 80 && b[1] == 75);
                }
                else
                {
                    return false;
                }
            }
            else
            {
                return false;
            }
        }

        public static bool IstSqliteDb(ref byte[] b)
        {

            // Decodes at most 16 bytes as UTF-8; the expected header ends in a NUL character, so a
            // shorter array can never match.
            string Kopfzeile = Encoding.UTF8.GetString(b.Take(16).ToArray());

            return (Kopfzeile == "SQLite format 3\0");

        }

        public static bool IstLiteDB(ref byte[] b)
        {
            // The marker is the 27 bytes from offset 32, so bytes 32 to 58 must exist.
            if (b.Length > 60)
            {
                string Kopfzeile = Encoding.UTF8.GetString(b.Skip(32).Take(27).ToArray());
                return (Kopfzeile == "** This is a LiteDB file **");
            }
            else
            {
                return false;
            }
        }

        public static bool IstLiteDB(string Dateipfad)
        {

            using (var fs = System.IO.File.OpenRead(Dateipfad))
            {
                fs.Position = 0;
                // The 100-byte buffer always passes the length check; for a shorter file the
                // unread tail stays zero and the comparison fails.
                byte[] newBytes = new byte[100];
                fs.Read(newBytes, 0, newBytes.Length);
                return IstLiteDB(ref newBytes);
            }

        }
    }
}
