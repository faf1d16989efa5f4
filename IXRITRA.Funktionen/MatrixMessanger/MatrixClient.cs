/*
 * Sends messages to Matrix rooms through the client-server HTTP API with a bot token. A text
 * message goes first, as a PUT to a room send path with a fresh transaction id. Only if that
 * returns an event id is each attachment uploaded to the media endpoint and then posted as a file
 * message pointing at the returned content URI. Callers get true or false, and errors are logged
 * instead of thrown.
 */
using IXRITRA.Funktionen.MatrixMessanger.Event;
using IXRITRA.Logging;
using Newtonsoft.Json;
using Serilog;
using System;
using System.Collections.Generic;
using System.IO;
using System.Net.Http;
using System.Net.Http.Headers;
using System.Text;
using System.Threading.Tasks;
using System.Web;

namespace IXRITRA.Funktionen.MatrixMessanger
{
    public class MatrixClient
    {
        /// <summary>
        /// Bearer token placed in the Authorization header of every HttpClient made by
        /// ErstelleHttpClient.
        /// </summary>
        private static string tokenIxritraBot = "<MATRIX_ACCESS_TOKEN>";
        private static string raumIdNorbeTiaLT = "<MATRIX_ROOM_ID_1>";
        private static string raumIdGTG = "<MATRIX_ROOM_ID_2>";
        private static string raumIdGEOWERT = "<MATRIX_ROOM_ID_3>";
        private static string raumIdPRIRILOR = "<MATRIX_ROOM_ID_4>";
        private static string raumIdGEO8 = "<MATRIX_ROOM_ID_5>";
        private static string raumIdDortaNor = "<MATRIX_ROOM_ID_6>";
        /// <summary>
        /// Shared by all calls; it starts at -1 so that the first id ends in .0.
        /// </summary>
        private static int transactionIdIndex = -1;

        /// <summary>
        /// Millisecond time plus a rising counter, for example m&lt;milliseconds&gt;.3, so two
        /// messages sent in the same millisecond still get different ids and different PUT paths.
        /// </summary>
        private static string CreateTransactionId()
        {
            DateTimeOffset ts = DateTimeOffset.Now;
            long tsMilli = ts.ToUnixTimeMilliseconds();
            transactionIdIndex++;
            return string.Format("m{0}.{1}", tsMilli, transactionIdIndex);
        }

        /// <summary>
        /// Each call builds a new client with the token and the public matrix.org client server as
        /// base address, so relative request paths resolve there.
        /// </summary>
        private static HttpClient ErstelleHttpClient()
        {
            HttpClient httpClient = new GsHttpClient();
            httpClient.DefaultRequestHeaders.Authorization = new AuthenticationHeaderValue("Bearer", tokenIxritraBot);
            httpClient.BaseAddress = new Uri("https://matrix-client.matrix.org/");
            return httpClient;
        }

        /// <summary>
        /// A room id R gives _matrix/client/r0/rooms/R/send/m.room.message/ followed by a new
        /// transaction id; each call uses up one id.
        /// </summary>
        private static string GetAnfrageUri(string raumId)
        {
            return "_matrix/client/r0/rooms/" + raumId + "/send/m.room.message/" + CreateTransactionId();
        }

        /// <summary>
        /// A value not listed in the switch leaves the id null.
        /// </summary>
        private static string GetRaumId(eRaume raum)
        {
            string raumId = null;

            switch (raum)
            {
                case eRaume.GTG:
                    raumId = raumIdGTG;
                    break;
                case eRaume.NorbeTiaLT:
                    raumId = raumIdNorbeTiaLT;
                    break;
                case eRaume.GeowertRa:
                    raumId = raumIdGEOWERT;
                    break;
                case eRaume.PRIRILOR:
                    raumId = raumIdPRIRILOR;
                    break;
                case eRaume.GEO8:
                    raumId = raumIdGEO8;
                    break;
                case eRaume.DortaNor:
                    raumId = raumIdDortaNor;
                    break;
            }

            return raumId;
        }

        /// <summary>
        /// Returns true only if the last PUT, either the text message or the last file message,
        /// came back with a non-empty event_id; any exception sets the result to false.
        /// </summary>
        public static async Task<bool> SendeNachrichtAnAsync(string raumId, string nachricht, IEnumerable<string> dateianhange = null)
        {
            ILogger logger = SerilogExtension.Logger.ForContext(typeof(MatrixClient));
            logger.TraceStart(nameof(SendeNachrichtAnAsync));
            string event_id = null;
            try
            {
                HttpClient httpClient = ErstelleHttpClient();
                MessageEvent msg = new MessageEvent(nachricht);
                HttpContent inhalt;
                using (MemoryStream stream = new MemoryStream())
                {
                    await System.Text.Json.JsonSerializer.SerializeAsync(stream, msg);
                    stream.Position = 0;
                    string json = Encoding.UTF8.GetString(stream.ToArray());
                    inhalt = new StringContent(json, Encoding.Default, "application/json");
                }

                var antwort = await httpClient.PutAsync(GetAnfrageUri(raumId), inhalt);
                string result = await antwort.Content.ReadAsStringAsync();
                var res = JsonConvert.DeserializeObject<PutResponse>(result);
                // An error reply without event_id leaves this null, which skips the attachments
                // and makes the method return false.
                event_id = res.event_id;

                //file upload
                if (!string.IsNullOrWhiteSpace(event_id))
                {
                    if (dateianhange != null)
                    {
                        foreach (var datei in dateianhange)
                        {
                            // A failed upload throws and ends the loop; messages already sent stay
                            // in the room, but the method returns false.
                            string mxcUrl = await UploadFileAsync(httpClient, datei);
                            using (MemoryStream stream = new MemoryStream())
                            {
                                await System.Text.Json.JsonSerializer.SerializeAsync(stream, new FileMessageEvent(Path.GetFileName(datei), mxcUrl));
                                stream.Position = 0;
                                string json = Encoding.UTF8.GetString(stream.ToArray());
                                inhalt = new StringContent(json, Encoding.Default, "application/json");
                            }

                            antwort = await httpClient.PutAsync(GetAnfrageUri(raumId), inhalt);
                            result = await antwort.Content.ReadAsStringAsync();
                            res = JsonConvert.DeserializeObject<PutResponse>(result);
                            event_id = res.event_id;
                        }
                    }
                }
            }
            catch (Exception e)
            {
                // Clears any earlier id so that a failure after a successful PUT still reports
                // false.
                event_id = null;
                logger.Error(e);
            }
            logger.TraceStop(nameof(SendeNachrichtAnAsync));
            if (string.IsNullOrEmpty(event_id)) return false;
            return true;
        }

        public async static Task<bool> SendeNachrichtAnAsync(eRaume raum, string nachricht, IEnumerable<string> dateianhange = null)
        {
            string raumId = GetRaumId(raum);
            return await SendeNachrichtAnAsync(raumId, nachricht, dateianhange);
        }

        private static async Task<string> UploadFileAsync(HttpClient httpClient, string filename)
        {
            // Path.GetExtension includes the dot, as in .pdf; a name without an extension is
            // rejected before any request is made.
            string extension = Path.GetExtension(filename);
            if (string.IsNullOrEmpty(extension))
            {
                throw new Exception("Es werden nur Uploads mit Datei Extensionen unterstützt: " + filename);
            }

            // The name exactly as given, including any directory part, is URL-encoded into the
            // filename query parameter.
            string encodedFilename = HttpUtility.UrlEncode(filename);
            string url = "_matrix/media/r0/upload?filename=" + encodedFilename;

            byte[] b = System.IO.File.ReadAllBytes(filename);

            var content = new ByteArrayContent(b);
            // The content type is application/ plus the extension without its dot, so bericht.pdf
            // gives application/pdf.
            content.Headers.ContentType = new MediaTypeHeaderValue("application/" + extension.Remove(0, 1));
            content.Headers.ContentLength = b.Length;
            var response = await httpClient.PostAsync(url, content);

            // A non-success status throws, which the caller catches and turns into false.
            response.EnsureSuccessStatusCode();

            string json = await response.Content.ReadAsStringAsync();
            var res = JsonConvert.DeserializeObject<UploadResponse>(json);
            return res.content_uri;
        }

        public enum eRaume
        {
            GTG,
            NorbeTiaLT,
            GeowertRa,
            PRIRILOR,
            GEO8,
            DortaNor
        }

        /// <summary>
        /// Field names match the JSON keys so that Newtonsoft can fill them from the reply.
        /// </summary>
        private struct PutResponse
        {
            public string event_id;
        }

        private struct UploadResponse
        {
            public string content_uri;
        }
    }
}
