/*
 * Builds and reads QR code payloads of the form GsQrCode;type;V1.0;GUID=id, which identify a
 * cached data item by type and Guid. Data is uploaded through the CacheStorage base class. The
 * string constructor parses exactly what GetQrCodeData produces. SaveUploadAsync uploads only when
 * the type requested by the caller matches the type read from the code.
 */
using IXRITRA.Funktionen.WebApi.BlobStorage;
using Newtonsoft.Json;
using System;
using System.Collections.Generic;
using System.Net.Http;
using System.Threading.Tasks;

namespace IXRITRA.Funktionen.QrCodeAustausch
{
    public class QrCodeAustausch<T> : CacheStorage<T>
    {

        private string RequestDatenTyp { get; } = "";

        /// <summary>
        /// Type found in a scanned code. It stays empty unless the string constructor saw the
        /// GsQrCode header. For instances from the other constructors, SaveUploadAsync therefore
        /// returns FalscherDatentyp unless the requested type is empty or null.
        /// </summary>
        private string QrCodeDatenTyp { get; } = "";

        public string DatenTyp { get; } = "";

        public QrCodeAustausch(string DatenTyp, Guid Id) : base(Id)
        {
            RequestDatenTyp = DatenTyp ?? "";
            this.DatenTyp = DatenTyp;
        }

        public QrCodeAustausch(string DatenTyp) : base()
        {
            RequestDatenTyp = DatenTyp ?? "";
            this.DatenTyp = DatenTyp;
        }


        public QrCodeAustausch(string DatenTyp, string QrCode)
        {
            RequestDatenTyp = DatenTyp ?? "";

            // Each part is indexed only after the previous check passed, so a short string that
            // passes the earlier checks throws IndexOutOfRangeException. Extra parts, such as
            // appended access data, are ignored.
            string[] QrCodeParts = QrCode.Split(";".ToCharArray());

            if ((QrCodeParts[0] ?? "") == "GsQrCode")
            {
                QrCodeDatenTyp = QrCodeParts[1] ?? "";
                if ((QrCodeParts[1] ?? "") == (DatenTyp ?? ""))
                {
                    if ((QrCodeParts[2] ?? "") == "V1.0")
                    {
                        // Remove(0, 5) drops the 'GUID=' prefix written by GetQrCodeData; a fourth
                        // part shorter than five characters throws. Id and DatenTyp are set only
                        // when all checks pass and the Guid parses; otherwise DatenTyp stays
                        // empty.
                        if (Guid.TryParse(QrCodeParts[3].Remove(0, 5), out Guid GUID))
                        {
                            this.DatenTyp = DatenTyp;
                            Id = GUID;
                        }
                    }
                }
            }
        }

        public string GetQrCodeData()
        {
            var s = $"GsQrCode;{DatenTyp};V1.0;GUID={Id}";

            return s.ToString();
        }

        public string GetQrCodeData(string StreamJsonRpcZugangsdata)
        {
            if (string.IsNullOrWhiteSpace(StreamJsonRpcZugangsdata))
                throw new NotSupportedException("StreamJsonRpcZugangsdata ist LEER");

            // The extra segment follows the four standard parts, so the parsing constructor still
            // finds the Guid in part four.
            return $"{this.GetQrCodeData()};{StreamJsonRpcZugangsdata}";
        }

        public Uri GetQrCodeImageURL(int size = 300)
        {
            string Protokoll = "https://";

            // Puts the same payload into a Google Chart API QR request for a square image of size
            // by size pixels, 300x300 by default.
            Uri ret = new Uri
            ($"{Protokoll}chart.googleapis.com/chart?chs={size}x{size}&cht=qr&chl=GsQrCode;{DatenTyp};V1.0;GUID={Id}&choe=UTF-8");
            return ret;
        }

        public async Task<eSaveUploadResult> SaveUploadAsync(T Data)
        {
            if (RequestDatenTyp.ToLower() != QrCodeDatenTyp.ToLower())
                return eSaveUploadResult.FalscherDatentyp;

            return (await UploadAsync(Data)) ? eSaveUploadResult.Ok : eSaveUploadResult.FehlerBeimUpload;
        }
    }
}
