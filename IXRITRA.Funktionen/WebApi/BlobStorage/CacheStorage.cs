/*
 * Keeps one cached value on the server under a Guid, on the relative route api/v1/cache/{Id},
 * through a WebApiClient, and traces each step with Serilog. Values of type T are sent as UTF-8
 * JSON that is always gzip-compressed. Downloads check the magic bytes, unpack gzip if present and
 * then deserialize; a T of byte[] passes through unchanged in both directions. Uploads report
 * progress through ProgressStreamContent to the Progress delegate. Every request rewrites the
 * Accept header of the one shared client, so calls on an instance should be awaited one after
 * another.
 */
using System;
using System.Linq;
using System.Threading.Tasks;
using System.IO.Compression;
using System.IO;
using System.Net.Http.Headers;
using System.Net.Http;
using Serilog;
using System.Text.Json;
using IXRITRA.Logging;

namespace IXRITRA.Funktionen.WebApi.BlobStorage
{
    public class CacheStorage<T>:IDisposable, IStorageSchnittstelle<T>
    {
        Guid _id;
        /// <summary>
        /// Stays null until Progress is assigned. The upload callback checks for null, so uploading
        /// without a listener works.
        /// </summary>
        ProgressDelegate _progress;
        /// <summary>
        /// Internes WebApiClient-Objekt
        /// </summary>
        public WebApiClient client { get => _client; set => _client = value; }
        
        /// <summary>
        /// Schlüssel, unter dem die Daten im Blobstorage gespeichert werden
        /// </summary>
        public Guid Id { get => _id; set => _id = value; }
        private static TimeSpan Timeout = new TimeSpan(0, 0, 30);

        WebApiClient _client = null;
        /// <summary>
        /// Erzeugung eines neuen Client-Objekts mit BlobID
        /// </summary>
        /// <param name="ID"></param>
        public CacheStorage(Guid ID)
        {
            InitWebClient();           
            _id = ID;
        }
        /// <summary>
        /// Erzeugung eines neuen Client-Objekts, mit garantiert eindeutiger ID
        /// </summary>
        public CacheStorage()
        {
            // A new random Guid. Pass Id on to another instance if it needs to reach the same
            // entry.
            _id = Guid.NewGuid();            
            InitWebClient();

        }
        void InitWebClient()
        {
            client = new WebApiClient();
        }

        /// <summary>
        /// Pingt den Server und geliefert die Antwort
        /// true = vorhanden, false = nicht vorhanden
        /// </summary>
        /// <returns>true = vorhanden, false = nicht vorhanden</returns>
        public async Task<bool> PingAsync()
        {
            SerilogExtension.Logger.TraceStart("PingAsync");
            return await client.PingAsync();
        } // end of ping

        /// <summary>
        /// Gibt den internen Client frei
        /// </summary>
        public void Dispose()
        {
            if (client != null) client.Dispose();            

        } // end of Dispose

        /// <summary>
        /// A non-success status throws HttpRequestException. An empty body is returned as null, so
        /// DownloadAsync can fall back to default(T).
        /// </summary>
        private async Task<byte[]> DownloadInternAsync()
        {            
            SerilogExtension.Logger.TraceStart("DownloadInternAsync");
            client.DefaultRequestHeaders.Accept.Clear();
            client.DefaultRequestHeaders.Accept.Add(new MediaTypeWithQualityHeaderValue("application/octet-stream"));
            SerilogExtension.Logger.Information("Start Download");
            // Guid.ToString() uses the "D" format (32 hex digits in five hyphen-separated groups),
            // which becomes the last route segment.
            HttpResponseMessage response = await client.GetAsync("api/v1/cache/" + _id.ToString());
            response.EnsureSuccessStatusCode();

            byte[] Antwort = await response.Content.ReadAsByteArrayAsync();
            if (Antwort == null || Antwort.Length == 0)
            {
                SerilogExtension.Logger.Debug("Download-Length: NULL");
                return null;                
            }
            SerilogExtension.Logger.Debug($"Download-Length: {Antwort.Length}");
            return Antwort;
        }
        /// <summary>
        /// prüft ob ein Element unter der ID im Cache vorhanden ist.
        /// </summary>
        /// <returns>true - vorhanden oder false nicht vorhanden</returns>
        public async Task<bool> ExistsAsync()
        {
            SerilogExtension.Logger.TraceStart("ExistsAsync");
            client.DefaultRequestHeaders.Accept.Clear();

            client.DefaultRequestHeaders.Accept.Add(new MediaTypeWithQualityHeaderValue("application/json"));

            HttpResponseMessage response = await client.GetAsync("api/v1/cache/" + _id.ToString() + "/exists");
            response.EnsureSuccessStatusCode();

            // bool.Parse needs a true or false body; other text throws FormatException even after
            // a successful status.
            bool Antwort = bool.Parse(await response.Content.ReadAsStringAsync());
            SerilogExtension.Logger.Debug($"Debug:{Antwort}");

            return Antwort;
        }
        /// <summary>
        /// Lädt die Daten im Cache herunter
        /// </summary>
        /// <returns>empfangene Daten von Typ T</returns>
        public async Task<T> DownloadAsync() {
            // Returns default(T) when the entry is missing or empty. byte[] comes back as stored.
            // Other types are checked for the gzip header 31, 139 (0x1F 0x8B), unpacked if it
            // matches, and then deserialized. Uncompressed JSON is still accepted.
            SerilogExtension.Logger.TraceStart("DownloadAsync");
            var glzip = await DownloadInternAsync();
            // glzip?.Length logs an empty value when nothing was downloaded.
            SerilogExtension.Logger.Debug($"Ergbnis Length {glzip?.Length}");
            T ret = default(T);
            if (glzip == null) return ret;
            SerilogExtension.Logger.Debug("typeof(T) == " + typeof(T).ToString());

            if (typeof(T) == typeof(Byte[]))
            {
                SerilogExtension.Logger.Information("Byte Array Rückgabe");
                ret = (T)(object)glzip;
            }
            else
            {

                using (MemoryStream ms = new MemoryStream(glzip))
                {
                    byte[] MagicBytes = new byte[2];
                    // A one-byte entry leaves MagicBytes[1] at 0, so it takes the JSON path.
                    await ms.ReadAsync(MagicBytes, 0, 2);
                    // Rewind so that decompression or deserialization starts at the first byte,
                    // header included.
                    ms.Position = 0;
                    if (MagicBytes[0] == 31 && MagicBytes[1] == 139)
                    {
                        //Dekomprimieren
                        using (MemoryStream Decompressed = new MemoryStream())
                        {
                            using (GZipStream gzip = new GZipStream(ms, CompressionMode.Decompress))
                            {
                                await gzip.CopyToAsync(Decompressed);
                            }
                            // Rewind after the copy; otherwise the deserializer would start at the
                            // end of the stream.
                            Decompressed.Position = 0;
                            SerilogExtension.Logger.Information("DeserializeAsync komprimierten Stream");
                            ret = await JsonSerializer.DeserializeAsync<T>(Decompressed);
                        }
                    }
                    else
                    {
                        SerilogExtension.Logger.Information("DeserializeAsync NICHT-Komprimierten Stream");
                        ret = await JsonSerializer.DeserializeAsync<T>(ms);
                    }
                }
            }

            return ret;
        }

        /// <summary>
        /// Überträgt die Byte-Daten an den Server(BlobStorage)
        /// </summary>
        /// <param name="data"></param>
        /// <returns>true bei OK, false bei Fehler</returns>
        private async Task<bool> UploadAsync(byte[] data)
        {
            // Posts the bytes as application/octet-stream. The result is bool.Parse of the
            // response body whatever the status code, so a body other than true or false throws
            // FormatException.
            SerilogExtension.Logger.TraceStart("UploadAsync");
            using (MemoryStream ms = new MemoryStream(data))
            {
                int bufferSize = 1024 * 1024; //1MB 
                using (var bytesContent = new ProgressStreamContent(ms, bufferSize))
                {
                    // The lambda reads the Progress property on each callback, so a listener set
                    // later still receives the three counts, in the order ProgressStreamContent
                    // passes them.
                    bytesContent.Progress = (long bytes, long totalBytes, long totalBytesExpected) => { 
                        if (Progress != null) Progress(bytes, totalBytes, totalBytesExpected); 
                    };
                    bytesContent.Headers.ContentType = MediaTypeHeaderValue.Parse("application/octet-stream");

                    HttpResponseMessage response = await client.PostAsync("api/v1/cache/" + _id.ToString(), bytesContent);

                    var result = await response.Content.ReadAsStringAsync();
                    bool Antwort = bool.Parse(result);
                    SerilogExtension.Logger.Debug($"Antwort {Antwort}");

                    return Antwort;
                }
            }
                

        }
        /// <summary>
        /// wird benachrichtigt während des Uploads
        /// </summary>
        public ProgressDelegate Progress { get => _progress;
            // A null assignment stores a no-op delegate instead, so once the setter has run the
            // getter never returns null.
            set {

                if (value == null) _progress = (long a, long b,long c) => { };
                else _progress = value;
            } 
        }


        /// <summary>
        /// Überträgt einen Datensatz komprimiert auf den Server
        /// </summary>
        /// <param name="Data"></param>
        /// <returns>true bei OK, false bei Fehler</returns>
        public async Task<bool> UploadAsync(T Data)  {
            // byte[] goes up unchanged. Other values become UTF-8 JSON and are then
            // gzip-compressed at the fixed level Optimal, which DownloadAsync recognises by the
            // header. A null Data throws at GetType before any request is made.
            SerilogExtension.Logger.TraceStart("UploadAsync");
            
            try
            {
                
                if (Data.GetType() == typeof(Byte[]))
                {
                    return await UploadAsync((byte[])(object)Data);
                }
                
                byte[] datei = JsonSerializer.SerializeToUtf8Bytes(Data);
                CompressionLevel compression = CompressionLevel.Optimal;
                if (compression != CompressionLevel.NoCompression)
                {
                    using (MemoryStream ms = new MemoryStream())
                    {
                        // Dispose the gzip stream before ms.ToArray(); it writes its last block
                        // and trailer on dispose, and without that the bytes would be incomplete.
                        using (GZipStream gz = new GZipStream(ms, compression))
                        {
                            await gz.WriteAsync(datei, 0, datei.Length);
                        }

                        return await UploadAsync(ms.ToArray());
                    }
                }
                return await UploadAsync(datei);
                
            }
            catch (Exception ex)
            {
                throw ex;
            } 
        } // end of UploadAsync

        /// <summary>
        /// Löscht den Inhalt des Blobstorage-Speichers
        /// </summary>
        /// <returns>Antwort true bei OK, false im Fehlerfall</returns>
        public async Task<bool> DeleteAsync()
        {
            // A non-success status throws HttpRequestException; otherwise the body must parse as
            // true or false.
            SerilogExtension.Logger.TraceStart("DeleteAsync");
            client.DefaultRequestHeaders.Accept.Clear();

            client.DefaultRequestHeaders.Accept.Add(new MediaTypeWithQualityHeaderValue("application/json"));
        

            HttpResponseMessage response = await client.DeleteAsync("api/v1/cache/" + _id.ToString());
            response.EnsureSuccessStatusCode();

            string Antwort = await response.Content.ReadAsStringAsync();
            SerilogExtension.Logger.Debug("Antwort " + Antwort); 
            return bool.Parse(Antwort);
        }

    }
    
}
