/*
 * Implements a lock-file scheme on a shared path. The file records machine, user, a local temp
 * directory and a time as "key : value" lines, and the owner keeps it open to hold the lock.
 * Sperre removes an old lock of its own, writes fresh owner data and then opens the file.
 * IstGesperrt and UseDateiLöschen judge ownership by the recorded machine and user. UseDateiInhalt
 * reads and writes the file and holds the open stream.
 */
using System;
using System.IO;
using System.Text;

namespace IXRITRA.Funktionen
{
   public class UseDatei
   {
      string _DateiPfad;
      /// <summary>
      /// Holds the stream opened by Sperre; it must be released before this process can delete or
      /// rewrite the file.
      /// </summary>
      UseDateiInhalt SperrDatei = null;

      public UseDatei( string DateiPfad )
      {
         _DateiPfad = DateiPfad;
      }

      public UseDateiInhalt GetSperrInfo()
      {
         return new UseDateiInhalt( _DateiPfad );
      }

      public bool UseDateiLöschen()
      {
         if ( System.IO.File.Exists( _DateiPfad ) )
         {
            // The held stream is released first so the file can be reread and deleted; a lock file
            // from another machine or user stays in place and the method returns false.
            if ( SperrDatei != null )
               SperrDatei.Unlock();
            SperrDatei = GetSperrInfo();
            if ( SperrDatei.IstSelber() )
            {
               SperrDatei.Unlock();
               System.IO.File.Delete( _DateiPfad );
               return true;
            }
         }
         else
         {
            // A missing file counts as removed.
            return true;
         }
         return false;
      }


      public void Sperre( string LokalesVerzeichnis )
      {
         // Runs whether or not the old file was removed; Update then rewrites the file with the
         // current owner before Lock opens it, because the held stream allows others only to read.
         UseDateiLöschen();
         SperrDatei = GetSperrInfo();
         SperrDatei.Update( LokalesVerzeichnis );
         SperrDatei.Lock();
      }

      public bool IstGesperrt()
      {
         if ( !System.IO.File.Exists( _DateiPfad ) )
         {
            return false;
         }
         else
         {
            //prüfe ob diese Datei schon von einen anderen Rechner geöffnet wurde
            //und noch nicht als Temporaerdatei geoeffnet ist
            if ( File.IsFileLocked( _DateiPfad ) == true )
            {
               // The exclusive open also fails while this process holds its own lock stream, so
               // the owner gets true here as well.
               return true;
            }
            else
            {

               // Nobody holds the file open, so ownership is decided only by the recorded machine
               // and user.
               UseDateiInhalt _Sperre = GetSperrInfo();
               if ( _Sperre.IstSelber() )
                  return false;
               return true;
            }
         }

      }

      public class UseDateiInhalt
      {
         string _Pfad;
         FileStream LockRd;

         public static string GetUsername()
         {
            return Environment.UserName;
         }
         public static string GetMachineName()
         {
            return Environment.MachineName;
         }

         /// <summary>
         /// Reads with shared access so that parsing works while another process holds the lock
         /// stream. Each nonblank line is split at its first colon into a trimmed, lowercased key
         /// and a trimmed value, and unknown keys are ignored.
         /// </summary>
         public UseDateiInhalt( string Pfad )
         {

            _Pfad = Pfad;
            if ( System.IO.File.Exists( Pfad ) )
            {

               var lines = new System.Collections.Generic.List<string>();

               using ( var fs = new FileStream( Pfad, FileMode.Open, FileAccess.Read, FileShare.ReadWrite ) )
               using ( var reader = new StreamReader( fs, Encoding.UTF8 ) )
               {
                  while ( !reader.EndOfStream )
                  {
                     lines.Add( reader.ReadLine() );
                  }
               }

               foreach ( string s1 in lines )
               {
                  if ( !string.IsNullOrWhiteSpace( s1 ) )
                  {
                     string Gruppe = s1.Substring( 0, s1.IndexOf( ':', 0 ) ).Trim().ToLower();
                     string Wert = s1.Remove( 0, s1.IndexOf( ':', 0 ) + 1 ).Trim();

                     switch ( Gruppe )
                     {
                        case "rechner":
                           Rechner = Wert;
                           break;
                        case "benutzer":
                           Benutzer = Wert;
                           break;
                        case "lokales tempverzeichnis":
                           Tempverzeichnis = Wert;
                           break;
                        case "lokale rechnerzeit":
                           // Parsed under the current culture from the long date and time text
                           // that Speichern writes.
                           Zeit = DateTime.Parse( Wert );
                           break;
                        default:
                           break;
                     }

                  }
               }

            }
         }

         public void Lock()
         {
            // Closes any earlier stream before reopening. The new stream has read/write access and
            // shares only reading, so others cannot write the file until Unlock.
            Unlock();
            LockRd = new FileStream( _Pfad, FileMode.Open );
         }

         public void Unlock()
         {
            if ( LockRd != null )
               LockRd.Dispose();
         }


         public void Update( string LokalesVerzeichnis )
         {
            Benutzer = GetUsername();
            Rechner = GetMachineName();
            Tempverzeichnis = LokalesVerzeichnis;
            Zeit = DateTime.Now;

            Speichern();
         }

         public void Speichern()
         {
            StringBuilder s = new StringBuilder();

            // After trimming and lowercasing, these key texts match the cases in the constructor,
            // e.g. "lokales Tempverzeichnis : x" reads back under the key "lokales
            // tempverzeichnis".
            s.AppendLine( "Rechner : " + Rechner );
            s.AppendLine( "Benutzer : " + Benutzer );
            s.AppendLine( "lokales Tempverzeichnis : " + Tempverzeichnis );
            s.AppendLine( "lokale Rechnerzeit : " + Zeit.ToLongDateString() + " " + Zeit.ToLongTimeString() );

            System.IO.File.WriteAllText( _Pfad, s.ToString(), Encoding.UTF8 );
         }

         public bool IstSelber()
         {
            // Ownership requires both machine name and user name to equal the current ones,
            // compared case-sensitively; a missing entry (null) never matches.
            var mrs = Rechner;
            var mus = GetMachineName();
            if ( mrs == mus )
            {
               if ( Benutzer == GetUsername() )
               {
                  return true;
               }
            }
            return false;
         }

         public string Rechner
         {
            get; set;
         }

         public string Benutzer
         {
            get; set;
         }

         public string Tempverzeichnis
         {
            get; set;
         }

         public DateTime Zeit
         {
            get; set;
         }

      }

   }

}
