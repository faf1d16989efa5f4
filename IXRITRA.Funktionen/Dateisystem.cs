using System;
using System.IO;
using System.Net.Http;
using System.Runtime.InteropServices;
using System.Text.RegularExpressions;
using System.Threading.Tasks;

namespace IXRITRA.Funktionen
{
   public class Dateisystem
   {
      /// <summary>
      /// Regulärer Ausdruck für ungültige Dateinamen.
      /// </summary>
      private static string UngültigeDateinamenZeichen = @"[\\/:?*^""<>|]";

      /// <summary>
      /// Standard-Stammverzeichnis für den internen gemeinsamen Android-Speicher
      /// </summary>
      public const string AndroidInternerGemeinsamerSpeicher = "/storage/emulated/0";

      /// <summary>
      /// Entfernt ungültige Zeichen aus einem Dateinamen.
      /// </summary>
      /// <param name="Dateiname">Eingabe-Dateiname.</param>
      /// <param name="Ersatzzeichen">Ersatzzeichen.</param>
      /// <returns>Saniterter Dateiname.</returns>
      public static string BereinigeDateiname( string Dateiname, string Ersatzzeichen = "" )
      {
         // Removes backslash, slash, colon, question mark, star, caret, double quote, less-than,
         // greater-than and pipe. Other control characters are left in, apart from tab, which is
         // removed below.
         Dateiname = Regex.Replace( Dateiname, UngültigeDateinamenZeichen, Ersatzzeichen );

         Dateiname = Dateiname.Replace( "\t", "" );
         return Dateiname;
      }

      /// <summary>
      /// Wenn eine Datei im Zielverzeichnis schon vorhanden ist erzeugt er einen neuen Dateinamen, wie diesen Muster:
      /// [filename] ([commadelimitednumber]).[extension]
      /// </summary>
      /// <param name="PfadZurDatei">Pfad zur Datei auf die geprüft werden soll</param>
      /// <returns>Verfügbarer Dateiname</returns>
      public static string GetNächstenFreienDateiNamen( string PfadZurDatei )
      {
         // The separator is empty, so candidates look like "name (2).ext".
         string Trennzeichen = string.Empty;

         // Get directoryName and creates new path with new filename
         var directoryName = Path.GetDirectoryName( PfadZurDatei );
         var SaniterterDateiname = Path.GetFileName( PfadZurDatei );

         var NeuerDateiname = PfadZurDatei;

         int ii = 1;

         // For "a.txt": if it exists, the second pass produces "a (2).txt", then "a (3).txt", and
         // so on. On the first pass (ii == 2) the name is rebuilt unchanged. The check and later
         // use are not atomic, so another process can take the name in between.
         while ( System.IO.File.Exists( NeuerDateiname ) )
         {
            ii++;

            if ( !string.IsNullOrWhiteSpace( NeuerDateiname ) )
            {
               // In case the file exists, renames the outfile by appending a
               // number onto the current file name.
               if ( ii == 2 )
                  NeuerDateiname = System.IO.Path.Combine( directoryName, Path.GetFileNameWithoutExtension( SaniterterDateiname ) + Trennzeichen + Path.GetExtension( SaniterterDateiname ) );
               else
                  NeuerDateiname = System.IO.Path.Combine( directoryName, Path.GetFileNameWithoutExtension( SaniterterDateiname ) + Trennzeichen + " (" + ( ii - 1 ).ToString() + ")" + Path.GetExtension( SaniterterDateiname ) );

            }
         }
         return NeuerDateiname;
      }

      public static void Copy( string sourceDirectory, string targetDirectory )
      {

         DirectoryInfo source = new DirectoryInfo( sourceDirectory );
         DirectoryInfo target = new DirectoryInfo( targetDirectory );

         CopyAll( source, target );
      }

      /// <summary>
      /// Copies recursively and always overwrites existing files in the target.
      /// </summary>
      public static void CopyAll( DirectoryInfo source, DirectoryInfo target )
      {
         Directory.CreateDirectory( target.FullName );

         // Copy each file into the new directory.
         foreach ( FileInfo fi in source.GetFiles() )
         {
            fi.CopyTo( Path.Combine( target.FullName, fi.Name ), true );
         }

         // Copy each subdirectory using recursion.
         foreach ( DirectoryInfo diSourceSubDir in source.GetDirectories() )
         {
            DirectoryInfo nextTargetSubDir =
                target.CreateSubdirectory( diSourceSubDir.Name );
            CopyAll( diSourceSubDir, nextTargetSubDir );
         }
      }

      /// <summary>
      /// aus der Diskussion unter https://stackoverflow.com/questions/58744/copy-the-entire-contents-of-a-directory-in-c-sharp/3822913#3822913
      /// </summary>
      static public async Task OrdnerKopierenAsync( string quelle, string ziel, bool DateienÜberschreiben = false )
      {
         // Each subfolder starts its own copy while the files of this level are copied, and the
         // method waits for all of them before finishing. This blocks a thread-pool thread for
         // each level of nesting.
         await Task.Run( () =>
         {

            var AnzahlVerzeichnisKopieroperationen = new System.Collections.Generic.List<Task>();
            Directory.CreateDirectory( ziel );

            //Unterverzeichnisse
            foreach ( string dir in Directory.GetDirectories( quelle, "*", SearchOption.TopDirectoryOnly ) )
            {
               // Replace swaps every occurrence of the source text in the path, not only the
               // leading part, and the comparison is case sensitive.
               var neuerZielordner = dir.Replace( quelle, ziel );
               AnzahlVerzeichnisKopieroperationen.Add( OrdnerKopierenAsync( dir, neuerZielordner, DateienÜberschreiben ) );
            }

            //Dateien in Zielordner kopieren
            foreach ( string file_name in Directory.GetFiles( quelle, "*", SearchOption.TopDirectoryOnly ) )
            {
               var neuerZielpfad = file_name.Replace( quelle, ziel );
               // With overwrite turned off, an existing target file throws, and the exception is
               // raised through WaitAll.
               System.IO.File.Copy( file_name, neuerZielpfad, DateienÜberschreiben );
            }

            Task.WaitAll( AnzahlVerzeichnisKopieroperationen.ToArray() );

         } );
      }

      /// <summary>
      /// Testen ob auf einem Netzwerkordner Schreibzugriff vorhanden ist.
      /// Aus https://stackoverflow.com/questions/1410127/c-sharp-test-if-user-has-write-access-to-a-folder
      /// </summary>
      /// <param name="Pfad">Pfad des Ordners der geprüft werden soll.</param>
      /// <returns>Zugriffsberechtigung.</returns>
      public static bool ZugriffVorhanden( string Pfad, bool EventLogFehlerProtokollieren = true )
      {

         if ( Directory.Exists( Pfad ) )
         {
            bool schreiben_ist_OK = true;
            try
            {

               // Writes a randomly named one-byte-buffer file that is deleted on close, to check
               // write access without leaving anything behind.
               using ( FileStream fs = System.IO.File.Create( Path.Combine( Pfad, Path.GetRandomFileName() ), 1, FileOptions.DeleteOnClose ) )
                  fs.Close();
            }
            catch ( Exception Ex )
            {
               if ( EventLogFehlerProtokollieren ) Funktionen.Logger.Error( Ex, "ZugriffVorhanden(" + Pfad + ")" );
               schreiben_ist_OK = false;
            }
            return schreiben_ist_OK;

         }
         else if ( System.IO.File.Exists( Pfad ) )
         {
            bool Zugriff_Ist_Ok = true;
            try
            {
               // OpenWrite creates nothing here because the file exists, and it does not truncate.
               // It fails if another process holds the file open.
               using ( FileStream fs = System.IO.File.OpenWrite( Pfad ) )
                  fs.Close();
               Zugriff_Ist_Ok = true;
            }
            catch ( Exception Ex )
            {
               if ( EventLogFehlerProtokollieren ) Funktionen.Logger.Error( Ex, "ZugriffVorhanden(" + Pfad + ")" );
               Zugriff_Ist_Ok = false;
            }
            return Zugriff_Ist_Ok;
         }
         else return false;
      }

      /// <summary>
      /// prüft ob die angegebene Datei ein Zipcontainer ist
      /// </summary>
      /// <param name="Pfad">Dateiname</param>
      /// <returns>true = Zip; false = keine Zip</returns>
      public static bool IstZipArchiv( string Pfad )
      {
         //prüfe ob es sich um ein Zip Archiv handelt
         if ( Pfad.Length > 0 && System.IO.File.Exists( Pfad ) )
         {
            // Reads only the first two bytes. A one-byte file leaves the second byte at zero, so
            // it is reported as not a ZIP.
            FileStream Datei = new FileStream( Pfad, FileMode.Open, FileAccess.Read );
            byte[] b = new byte[2];
            Datei.Read( b, 0, 2 );
            Datei.Close();
            Datei.Dispose();
            Datei = null;
            return Dateiformat.IstZIP( ref b );
         }
         else
         {
            return false;
         }

      }

      /// <summary>
      /// Generiert einen neuen Dateinamen, das ztmp" Format empfehlen (z.B. Temporäre Dateien für Diagramme)
      /// </summary>
      /// <param name="extension">Optional: Dateiendung die verwendet wird</param>
      public static string GetTempFileName( string extension = ".tmp" )
      {
         // Dateiendung
         if ( extension == "" )
         {
            // An empty extension gets the default. An extension that already has a leading dot is
            // kept as is, spaces included.
            extension = ".tmp";
         }
         else if ( !extension.StartsWith( "." ) )
         {
            extension = "." + extension.Trim();
         }

         // eindeutige ID generieren
         System.Guid guid = System.Guid.NewGuid();
         string tempFilePath = System.IO.Path.GetTempPath();
         // A GUID makes the name unique. The file itself is not created.
         string tempFileName = string.Format( "{0}{1}", guid, extension );

         // Neuen Temp-Dateinamen bilden
         string tempFullPath = System.IO.Path.Combine( tempFilePath, tempFileName );

         return tempFullPath;
      }



   }

}
