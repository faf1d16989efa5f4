/*
 * Keeps a local copy of price-index data and refreshes it from an online version list. The version
 * list is JSON whose items carry a name, a date under "stand" and an address under "updateUri".
 * The entry named Verbraucherpreisindex, compared case-insensitively, selects both the online date
 * and the download. Downloaded and local files are the same XML-serialized License: its first
 * attribute holds the version date and its second the Base64-encoded CSV passed to
 * VerbraucherpreisIndex.Laden.
 */
using IXRITRA.Logging;
using Newtonsoft.Json.Linq;
using System;
using System.IO;
using System.Net;
using System.Threading.Tasks;
using Serilog.Exceptions;
using System.Xml.Serialization;

namespace IXRITRA.Funktionen.Destatis.VerbraucherpreisIndex
{
    public class VerbraucherpreisIndexService
    {

        private const string URIVersionsStand = "https://versionsdienst.example/api/v1/versionsstand";
        private const string Dateiname = "Verbraucherpreisindex.csv";

        /// <summary>
        /// Directory that holds the local copy named by Dateiname.
        /// </summary>
        private string Datenpfad;

        WebClient webClient;
        private Serilog.ILogger logger = SerilogExtension.Logger;
        private XmlSerializer serializer = new XmlSerializer(typeof(Licensing.License));
        public VerbraucherpreisIndexService(string Datenpfad)
        {
            webClient = new WebClient();
            this.Datenpfad = Datenpfad;
        }

        private string LokaleDatei()
        {
            return Path.Combine(Datenpfad, Dateiname);
        }

        public DateTime GetOnlineVersionsstand()
        {
            var strProduktbilanz = webClient.DownloadString(URIVersionsStand);
            var json = JObject.Parse(strProduktbilanz);
            foreach (var eintrag in json["items"])
            {
                if (eintrag["bezeichnung"].ToString().ToLower() == "Verbraucherpreisindex".ToLower())
                {
                    var strDate = eintrag["stand"].ToString();
                    var d = DateTime.Parse(strDate);
                    return d.Date;
                }
            }

            // Returns DateTime.MinValue when no entry matches, so any local date then counts as
            // current.
            return new DateTime();
        }

        private string GetDownloadUrl()
        {

            // Downloads the version list again, independently of GetOnlineVersionsstand, so an
            // update fetches it twice.
            var strProduktbilanz = webClient.DownloadString(URIVersionsStand);
            var json = JObject.Parse(strProduktbilanz);
            foreach (var eintrag in json["items"])
            {
                if (eintrag["bezeichnung"].ToString().ToLower() == "Verbraucherpreisindex".ToLower())
                {
                    return eintrag["updateUri"].ToString();
                }
            }

            return string.Empty;
        }

        public Licensing.License GetOnlineDatei()
        {
            var url = GetDownloadUrl();
            var b = webClient.DownloadData(url);
            Licensing.License VPIFile = null;
            using (MemoryStream ms = new MemoryStream(b))
            {
                VPIFile = (Licensing.License)serializer.Deserialize(ms);
            }
            return VPIFile;
        }

        private Licensing.License GetLokaleDatendatei()
        {
            Licensing.License VPIFile = null;
            var b = System.IO.File.ReadAllBytes(LokaleDatei());
            using (MemoryStream ms = new MemoryStream(b))
            {
                VPIFile = (Licensing.License)serializer.Deserialize(ms);
            }
            return VPIFile;
        }

        public VerbraucherpreisIndex GetLokaleDatei()
        {
            var datei = LokaleDatei();

            if (System.IO.File.Exists(datei))
            {
                Licensing.License VPID = GetLokaleDatendatei();
                // Attribute 1 carries the Base64 CSV; attribute 0, the version date, is not needed
                // here.
                return VerbraucherpreisIndex.Laden(Convert.FromBase64String(VPID.LicenseAttributes[1].Value));
            }
            else
                return null;
        }

        public async Task<VerbraucherpreisIndex> GetAktuellsteDateiAsync()
        {
            // Runs the blocking download and file work on a thread-pool thread.
            return await Task.Run(() =>
            {
                return GetAktuellsteDatei();
            });
        }

        public VerbraucherpreisIndex GetAktuellsteDatei()
        {

            Licensing.License VPID = null;

            var path = LokaleDatei();

            if (System.IO.File.Exists(path))
            {

                var vpidLokal = GetLokaleDatendatei();

                // Only the date part is compared, matching GetOnlineVersionsstand, which also
                // drops the time.
                var datumLokal = DateTime.Parse(vpidLokal.LicenseAttributes[0].Value).Date;

                var datumOnline = GetOnlineVersionsstand();

                // Downloads only when the online date is strictly later; an equal date keeps the
                // local copy.
                if (datumOnline > datumLokal)
                {
                    VPID = GetOnlineDatei();
                    using (MemoryStream ms = new MemoryStream())
                    {
                        // Re-serializes the downloaded object instead of writing the raw bytes, so
                        // the local file holds this serializer's XML form.
                        serializer.Serialize(ms, VPID);
                        System.IO.File.WriteAllBytes(LokaleDatei(), ms.ToArray());
                    }
                }
                else
                {
                    VPID = vpidLokal;
                }
            }
            else
            {
                // Without a local copy the online file is always fetched and stored.
                VPID = GetOnlineDatei();

                using (MemoryStream ms = new MemoryStream())
                {
                    serializer.Serialize(ms, VPID);
                    System.IO.File.WriteAllBytes(LokaleDatei(), ms.ToArray());
                }
            }

            return VerbraucherpreisIndex.Laden(Convert.FromBase64String(VPID.LicenseAttributes[1].Value));    
        }
    }
}
