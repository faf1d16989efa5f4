/*
 * Wraps a LiteDB database opened from a file or a stream, and keeps a process-wide cache of file
 * databases keyed by lower-cased name. OpenFromCache reuses or creates an instance and probes it
 * with Checkpoint, replacing it when the probe throws. Checkpoint records the latest write time of
 * the database file or its -log companion, and IsDirty later compares against that time. Close
 * disposes the instance and drops its cache entry.
 */
using LiteDB;
using System;
using System.Collections.Generic;
using System.IO;
using IXRITRA.Funktionen.Datenbank.FileStorage;

namespace IXRITRA.Funktionen.Datenbank
{
    public class GsLiteDatabase : LiteDatabase
    {
        /// <summary>
        /// Marker stored in DatabasePath for stream databases; GetDbLastWriteTimeUtc checks for it
        /// before touching the file system.
        /// </summary>
        private static string strStream = ":stream:";
        /// <summary>
        /// Keys are the lower-cased file names passed to OpenFromCache; Close removes by the
        /// lower-cased DatabasePath.
        /// </summary>
        public static Dictionary<string, GsLiteDatabase> lstCache = new Dictionary<string, GsLiteDatabase>();

        public GsLiteDatabase(string ConnectionString, BsonMapper mapper = null) : this(new ConnectionString(ConnectionString), mapper)
        {
        }

        public string DatabasePath { get; } = null;

        private DateTime DirtyDate;

        private GsFileStorage _FileStorage = null;

        public GsLiteDatabase(ConnectionString ConnectionString, BsonMapper mapper = null) : base(ConnectionString, mapper)
        {
            // Every construction changes the process-wide mapper, so all code using
            // BsonMapper.Global keeps empty strings and surrounding whitespace as stored.
            BsonMapper.Global.EmptyStringToNull = false;
            BsonMapper.Global.TrimWhitespace = false;

            if (mapper != null)
            {
                mapper.EmptyStringToNull = BsonMapper.Global.EmptyStringToNull;
                mapper.TrimWhitespace = BsonMapper.Global.TrimWhitespace;
            }

            DatabasePath = ConnectionString.Filename;
            DirtyDate = GetDbLastWriteTimeUtc();
        }

        public GsLiteDatabase(Stream Stream, BsonMapper mapper = null) : base(Stream, mapper)
        {
            BsonMapper.Global.EmptyStringToNull = false;
            BsonMapper.Global.TrimWhitespace = false;

            if (mapper != null)
            {
                mapper.EmptyStringToNull = BsonMapper.Global.EmptyStringToNull;
                mapper.TrimWhitespace = BsonMapper.Global.TrimWhitespace;
            }
                

            DatabasePath = strStream;
            DirtyDate = DateTime.Now;
        }


        public LiteRepository GetRepository()
        {
            return new LiteRepository(this);
        }

        public Datenbank.SchluesselWertSpeicher.Speicher GetSchlüsselWertSpeicher (string sharedName = "ohne")
        {
            return new SchluesselWertSpeicher.Speicher(this, sharedName);
        }


        public static GsLiteDatabase OpenFromCache(string Filename)
        {
            GsLiteDatabase db;

            if (!lstCache.TryGetValue(Filename.ToLower(), out db ))
            {
                db = new GsLiteDatabase(Filename);
                lstCache.Add(Filename.ToLower(), db);
            }

            try
            {
                // Serves as a liveness probe: a disposed or failed instance throws here and is
                // replaced by a fresh one below.
                db.Checkpoint();
            }
            catch
            {
                lstCache.Remove(Filename.ToLower());
                db = new GsLiteDatabase(Filename);
                lstCache.Add(Filename.ToLower(), db);
            }

            return db;
        }


        /// <summary>
        /// For "data\app.db" it prefers the time of "data\app-log.db" when that file exists. For a
        /// stream database it returns DateTime.Now, so IsDirty compares against the time of
        /// construction or of the last Checkpoint.
        /// </summary>
        private DateTime GetDbLastWriteTimeUtc ()
        {
            if (DatabasePath == strStream)
                return DateTime.Now;

            DateTime d;

             
            string logPfad = Path.Combine(Path.GetDirectoryName(DatabasePath), Path.GetFileNameWithoutExtension(DatabasePath) + "-log" + Path.GetExtension(DatabasePath));
            if (!System.IO.File.Exists(logPfad))
                d = System.IO.File.GetLastWriteTimeUtc(DatabasePath);
            else
                d = System.IO.File.GetLastWriteTimeUtc(logPfad);

            return d;
        }

        public bool IsDirty
        {
            get
            {
                DateTime db = GetDbLastWriteTimeUtc();

                if (db > DirtyDate)
                    return true;
                else
                    return false;
            }

        }

        /// <summary>
        /// Hides the base method, so only calls through a GsLiteDatabase reference refresh
        /// DirtyDate; after this, IsDirty is false until the file is written again.
        /// </summary>
        public new void Checkpoint()
        {
            base.Checkpoint();
            DirtyDate = GetDbLastWriteTimeUtc();
        }

        public void Close ()
        {
            this.Dispose();
            lstCache.Remove(DatabasePath.ToLower());
        }


        
        public GsFileStorage FileStorage
        {
            get
            {
                if (_FileStorage == null)
                    _FileStorage = new GsFileStorage(base.FileStorage);

                return _FileStorage;
            }
        }



    }
}
