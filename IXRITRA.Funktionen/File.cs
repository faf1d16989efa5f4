using System;
using System.Collections.Generic;
using System.IO;
using System.Text;
using System.Threading.Tasks;

namespace IXRITRA.Funktionen
{
    /// <summary>
    /// Shares its name with System.IO.File, which is why calls to the framework class use the fully
    /// qualified name.
    /// </summary>
    public class File
    {

        /// <summary>
        /// nur File.ReadAllLines(string path, Encoding encoding)
        /// erlaubt keine geteilte Zugriffe.
        /// </summary>
        public static List<string> ReadAllLines(string Pfad, Encoding encoding)
        {

            var lines = new List<string>();

            // FileShare.ReadWrite allows reading files that other processes currently have open
            // for writing, for example live log files.
            using (var fs = new FileStream(Pfad, FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
            using (var reader = new StreamReader(fs, encoding, true, 128))
            {

                string line;
                while ((line = reader.ReadLine()) != null)
                {
                    lines.Add(line);
                }
            }
            return lines;
        }

        /// <summary>
        /// Tries to open the file exclusively; any IOException counts as locked, including a
        /// missing file. Other exceptions such as lack of access are not caught.
        /// </summary>
        public static bool IsFileLocked(string Path)
        {
            FileInfo file = new FileInfo(Path);
            FileStream stream = null;

            try
            {
                stream = file.Open(FileMode.Open, FileAccess.Read, FileShare.None);

            }
            catch (IOException)
            {
                //the file is unavailable because it is:
                //still being written to
                //or being processed by another thread
                //or does not exist (has already been processed)
                return true;
            }
            finally
            {
                if (stream != null)
                    stream.Close();
            }

            //file is not locked
            return false;
        }


        /// <summary>
        /// Dateien kopieren
        /// Bewarht den Zugriffszeitpunkt
        /// </summary>
        /// <param name="overwrite">true = overwrite existing files</param>
        public static void Copy(string Source, string Target, bool overwrite = false)
        {
            System.IO.File.Copy(Source, Target, overwrite);
            // The times are copied after the copy, since the copy gives the target new creation
            // and access times. Write time comes last so the other two setters cannot change it.
            System.IO.File.SetCreationTimeUtc(Target, System.IO.File.GetCreationTimeUtc(Source));
            System.IO.File.SetLastAccessTimeUtc(Target, System.IO.File.GetLastAccessTimeUtc(Source));
            System.IO.File.SetLastWriteTimeUtc(Target, System.IO.File.GetLastWriteTimeUtc(Source));
        }
        /// <summary>
        /// Asynchron
        /// </summary>
        public static async Task CopyAsync(string Source, string Target, bool overwrite = false)
        {
            await Task.Run(() => File.Copy(Source, Target, overwrite));
        }
    }
}
