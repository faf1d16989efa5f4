// Stand-in for WinRT_Extensions.AuftragsFotoAufnehmen, the bridge to the tablet's camera app (a host
// that is not here). Only what GEO mobile calls: FotoAufnehmen starts waiting for photos, each new
// .jpg that the camera saves into its folder (Pictures\Camera Roll, or the folder named by
// NORBETIA_KAMERA_ORDNER) is reported by FotoGeschossen with its path, AufnahmeAbbrechen stops.
using System;
using System.IO;

namespace WinRT_Extensions
{
    public class AuftragsFotoAufnehmen
    {
        public delegate void FotoGeschossenEventHandler(string Pfad);
        public event FotoGeschossenEventHandler FotoGeschossen;

        private FileSystemWatcher _watcher;

        /// <summary>The folder the camera saves its photos into.</summary>
        public static string Kameraordner
        {
            get
            {
                string ordner = Environment.GetEnvironmentVariable("NORBETIA_KAMERA_ORDNER");
                if (!string.IsNullOrEmpty(ordner)) return ordner;
                return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyPictures), "Camera Roll");
            }
        }

        public void FotoAufnehmen()
        {
            AufnahmeAbbrechen();
            Directory.CreateDirectory(Kameraordner);
            _watcher = new FileSystemWatcher(Kameraordner, "*.jpg");
            _watcher.Created += (s, e) => FotoGeschossen?.Invoke(e.FullPath);
            _watcher.Renamed += (s, e) => FotoGeschossen?.Invoke(e.FullPath);
            _watcher.EnableRaisingEvents = true;
        }

        public void AufnahmeAbbrechen()
        {
            if (_watcher == null) return;
            _watcher.EnableRaisingEvents = false;
            _watcher.Dispose();
            _watcher = null;
        }
    }
}
