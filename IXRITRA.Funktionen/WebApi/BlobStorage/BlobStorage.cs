/*
 * Stores and reads one blob, addressed by a path and a blob ID, on the relative route
 * api/v1/blob/{Pfad}/{BlobID} through a WebApiClient. Values of type T are written as UTF-8 JSON,
 * gzip-compressed on request, and when downloaded the first two bytes decide whether to unpack
 * before deserializing. A T of byte[] skips JSON in both directions. Each request first replaces
 * the Accept header on the one shared client, so calls on the same instance should be awaited one
 * after another.
 */
using System;
using System.Linq;
using System.Threading.Tasks;
using System.IO.Compression;
using System.IO;
using System.Net.Http.Headers;
using System.Net.Http;
using System.Text.Json;


namespace IXRITRA.Funktionen.WebApi.BlobStorage
{
    public class BlobStorage<T>:IDisposable
    {
        private string _BlobID;
        /// <summary>
        /// Rejects a null or empty ID with ArgumentNullException. The German text is passed as the
        /// exception's parameter name, not as its message.
        /// </summary>
        public string BlobID {
            get { return _BlobID; }
            set {
                if (value == null || value.Length == 0) throw new ArgumentNullException("BlobId kann nicht Leer oder Null sein");
                _BlobID = value;
            }
        }

        private string _Pfad;

        /// <summary>
        /// The same rule as BlobID applies. The value goes into the route unescaped, so a '/'
        /// inside it adds URL segments.
        /// </summary>
        public string Pfad {
            get { return _Pfad; }
            set {                 
                if (value == null || value.Length == 0)throw new ArgumentNullException("Pfad kann nicht Leer oder Null sein");
                _Pfad = value;
                }
        }
        WebApiClient client = null;
        /// <summary>
        /// Both arguments are checked through the property setters, BlobID first. An empty value
        /// makes the constructor throw ArgumentNullException.
        /// </summary>
        public BlobStorage(string Pfad, string BlobID)
        {
            InitWebClient();
            this.BlobID = BlobID;
            this.Pfad = Pfad;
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
        /// Fetches the raw body of the blob. A non-success status throws HttpRequestException
        /// through EnsureSuccessStatusCode. An empty body becomes null, so the public DownloadAsync
        /// returns default(T) instead of parsing zero bytes.
        /// </summary>
        private async Task<byte[]> DownloadAsync()
        {            
            client.DefaultRequestHeaders.Accept.Clear();
            client.DefaultRequestHeaders.Accept.Add(new MediaTypeWithQualityHeaderValue("application/octet-stream"));

            HttpResponseMessage response = await client.GetAsync("api/v1/blob/" + Pfad + "/" + BlobID);
            response.EnsureSuccessStatusCode();

            byte[] Antwort = await response.Content.ReadAsByteArrayAsync();
            if (Antwort == null || Antwort.Length == 0)
            {
                return null;                
            }
            return Antwort;
        }
        /// <summary>
        /// The body goes through bool.Parse, so it must read true or false (any case, surrounding
        /// whitespace allowed). Any other text, including a JSON-quoted string, throws
        /// FormatException.
        /// </summary>
        public async Task<bool> ExistsAsync()
        {
            client.DefaultRequestHeaders.Accept.Clear();

            client.DefaultRequestHeaders.Accept.Add(new MediaTypeWithQualityHeaderValue("application/json"));

            HttpResponseMessage response = await client.GetAsync("api/v1/blob/" + Pfad + "/" + BlobID + "/exists");
            response.EnsureSuccessStatusCode();

            return bool.Parse(await response.Content.ReadAsStringAsync());
        }
        /// <summary>
        /// Maps the JSON body of the fileinfo route onto BlobItem with the ReadAsAsync content
        /// extension. A non-success status throws before parsing.
        /// </summary>
        public async Task<BlobStorage.Blob.BlobItem> GetValueInfoAsync()
        {
            client.DefaultRequestHeaders.Accept.Clear();

            client.DefaultRequestHeaders.Accept.Add(new MediaTypeWithQualityHeaderValue("application/json"));

            HttpResponseMessage response = await client.GetAsync("api/v1/blob/" + Pfad + "/" + BlobID + "/fileinfo");
            response.EnsureSuccessStatusCode();

            BlobStorage.Blob.BlobItem Antwort = await response.Content.ReadAsAsync<BlobStorage.Blob.BlobItem>();
                   
            return Antwort;
        }
        /// <summary>
        /// Inside the class, a call to DownloadAsync() without arguments binds to the private
        /// parameterless overload, because C# prefers a candidate that needs no default values. A
        /// missing or empty blob yields default(T) and returns before the optional delete. With
        /// DeleteAfterwards, the blob is removed only after decoding succeeded, so a
        /// deserialization error leaves it on the server.
        /// </summary>
        public async Task<T> DownloadAsync(bool DeleteAfterwards = false)
        {
            var glzip = await DownloadAsync();
            
            T ret = default(T);
            if (glzip == null) return ret;            

            if (typeof(T) == typeof( Byte[]))
            {
                ret = (T)(object)glzip;
            } else {

                using (MemoryStream ms = new MemoryStream(glzip))
                {
                    byte[] MagicBytes = new byte[2];
                    // For a blob of one byte the second slot stays 0, so the blob never counts as
                    // gzip and takes the JSON path.
                    await ms.ReadAsync(MagicBytes, 0, 2);
                    ms.Position = 0;
                    // 31 and 139 (0x1F 0x8B) are the two magic bytes that open every gzip stream.
                    // JSON text from UploadAsync starts with a printable character, so it does not
                    // match.
                    if (MagicBytes[0] == 31 && MagicBytes[1] == 139)
                    {
                
                    // Dekomprimieren
                    using (MemoryStream Decompressed = new MemoryStream())
                        {
                            using (GZipStream gzip = new GZipStream(ms, CompressionMode.Decompress))
                            {
                                await gzip.CopyToAsync(Decompressed);
                            }
                            // Rewind after the copy; without this the deserializer would start at
                            // the end and find no data.
                            Decompressed.Position = 0;
                            ret = (T)await JsonSerializer.DeserializeAsync<T>(Decompressed);
                        }
                    }
                    else
                        ret = await JsonSerializer.DeserializeAsync<T>(ms);
                }
            }
            if (DeleteAfterwards) await DeleteAsync();

            return ret;            
        }

        /// <summary>
        /// Überträgt die Byte-Daten an den Server(BlobStorage)
        /// </summary>
        /// <param name="data"></param>
        /// <returns>true bei OK, false bei Fehler</returns>
        private async Task<bool> UploadAsync(byte[] data)
        {
            using (MemoryStream ms = new MemoryStream(data))
            {
                int bufferSize = 1024 * 1024; //1MB 
                using (var bytesContent = new StreamContent(ms, bufferSize))
                {

                    bytesContent.Headers.ContentType = MediaTypeHeaderValue.Parse("application/octet-stream");

                    HttpResponseMessage response = await client.PostAsync("api/v1/blob/" + Pfad + "/" + BlobID, bytesContent);

                    return bool.Parse(await response.Content.ReadAsStringAsync());

                }
            }
                

        }

        /// <summary>
        /// Überträgt einen Datensatz komprimiert auf den Server
        /// </summary>
        /// <param name="Data"></param>
        /// <param name="Compress">Kompression verwenden oder nicht</param>
        /// <returns>true bei OK, false bei Fehler</returns>
        public async Task<bool> UploadAsync(T Data, CompressionLevel Compress = CompressionLevel.NoCompression)  {
            
            try
            {

                if (Data.GetType() == typeof(byte[]))
                {
                    return await UploadAsync((byte[])(object)Data);
                }
                

                byte[] datei = JsonSerializer.SerializeToUtf8Bytes(Data);
                
                if (Compress != CompressionLevel.NoCompression)
                {
                    using (MemoryStream ms = new MemoryStream())
                    {
                        // The gzip stream must be disposed before ms.ToArray(): disposing writes
                        // the last block and trailer, and without it the uploaded data would be
                        // cut short.
                        using (GZipStream gz = new GZipStream(ms, Compress))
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
        /// <returns>Antwort des Servers</returns>
        public async Task<string> DeleteAsync()
        {
            
            client.DefaultRequestHeaders.Accept.Clear();
            client.DefaultRequestHeaders.Accept.Add(new MediaTypeWithQualityHeaderValue("application/json"));
            

            HttpResponseMessage response = await client.DeleteAsync("api/v1/blob/" + Pfad + "/" + BlobID);
            response.EnsureSuccessStatusCode();

            return await response.Content.ReadAsStringAsync();
        }
    }   
}
