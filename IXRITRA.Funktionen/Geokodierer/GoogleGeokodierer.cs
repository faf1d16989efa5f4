/*
 * Looks up addresses through the Google Geocoding web service and maps each returned result to a
 * GeokoderErgebnis. It joins street, house number and place into one query, appends the country,
 * and requests German-language results. It then copies the formatted address, the coordinates and
 * selected address components. Without an API key it returns an empty list and sends no request.
 */
using System;
using System.Collections.Generic;
using System.Net;
using System.Text;
using Newtonsoft.Json.Linq;
using System.Web;

namespace IXRITRA.Funktionen.Geokodierer
{
    public class GoogleGeokodierer : IGsGeocoder
    {
        private string ApiKey { get; set; } = null;

        public GoogleGeokodierer(string APIKey)
        {
            ApiKey = APIKey;
        }

        /// <summary>
        /// Straße, Hausnummer and Ortsname are read through Length, so they must not be null; empty
        /// parts are left out of the query.
        /// </summary>
        public List<GeokoderErgebnis> GetData(string Ortsname, string Straße = "", string Hausnummer = "", string Land = "DEU")
        {
            List<GeokoderErgebnis> lstErg = new List<GeokoderErgebnis>();

            if (string.IsNullOrWhiteSpace(ApiKey))
            {
                return lstErg;
            }

            // Ensures a comma separates the country from the rest; a Land that already starts with
            // a comma is kept as is.
            if (!Land.StartsWith(","))
                Land = "," + Land;

            string strAdresse = "";
            if (Straße.Length > 0)
                strAdresse = Straße;

            if (Hausnummer.Length > 0)
            {
                if (strAdresse.Length > 0)
                    strAdresse = strAdresse + " " + Hausnummer;
                else
                    strAdresse = Hausnummer;
            }

            if (Ortsname.Length > 0)
            {
                if (strAdresse.Length > 0)
                    strAdresse = strAdresse + " " + Ortsname;
                else
                    strAdresse = Ortsname;
            }
            // For Straße "A", Hausnummer "1", Ortsname "B" and Land "DEU", the text before
            // encoding is "A 1 B,DEU".
            strAdresse = strAdresse + Land;
            strAdresse = HttpUtility.UrlEncode(strAdresse);

            var url = "https://maps.googleapis.com/maps/api/geocode/json?address=" + strAdresse + "&sensor=false&language=de&key=" + ApiKey;

            using (var wc = new WebClient())
            {
                var data = Encoding.UTF8.GetString(wc.DownloadData(url));
                var json = JObject.Parse(data);
                foreach (var adresse in json["results"])
                {
                    var bAdresseErfassen = true;

                    if (bAdresseErfassen)
                    {

                        var lstAdresswerte = adresse["address_components"];

                        GeokoderErgebnis erg = new GeokoderErgebnis();
                        erg.FormatierteAdresse = (string)adresse["formatted_address"];
                        // Coordinates are set only when geometry.location exists, and they are
                        // narrowed to float.
                        var kte = adresse.SelectToken("geometry.location");
                        if (kte != null)
                        {
                            erg.Koordinate = new GeokoderKoordinate((float)kte["lat"], (float)kte["lng"]);
                        }

                        foreach (var lstAdresswert in lstAdresswerte)
                        {

                            // Only the first entry of each component's types decides the field, so
                            // a component whose first type is not listed is ignored. A later
                            // component of the same type overwrites an earlier value.
                            switch (lstAdresswert["types"].First.ToString())
                            {
                                case "street_number":
                                    erg.Hausnummer = lstAdresswert["long_name"].ToString();
                                    break;
                                case "route":
                                    erg.Straße = lstAdresswert["long_name"].ToString();
                                    break;
                                case "locality":
                                    erg.Ort = lstAdresswert["long_name"].ToString();
                                    break;
                                case "postal_code":
                                    erg.Postleitzahl = lstAdresswert["long_name"].ToString();
                                    break;
                                case "sublocality":
                                    erg.Ortsteil = lstAdresswert["long_name"].ToString();
                                    break;
                                case "administrative_area_level_1":
                                    erg.Bundesland = lstAdresswert["long_name"].ToString();
                                    break;
                                case "administrative_area_level_2":
                                    erg.Bezirk = lstAdresswert["long_name"].ToString();
                                    break;
                                case "administrative_area_level_3":
                                    erg.Kreis = lstAdresswert["long_name"].ToString();
                                    break;
                            }
                        }

                        // When no administrative_area_level_3 was found, Kreis takes the locality
                        // name, which may itself be null.
                        if (string.IsNullOrWhiteSpace(erg.Kreis))
                            erg.Kreis = erg.Ort;

                        if (!string.IsNullOrWhiteSpace(erg.FormatierteAdresse))
                        {
                            // Strips the 13-character suffix ", Deutschland", so a German address
                            // ends with its place.
                            if (erg.FormatierteAdresse.EndsWith(", Deutschland"))
                                erg.FormatierteAdresse = erg.FormatierteAdresse.Remove(erg.FormatierteAdresse.Length - 13, 13);
                        }

                        lstErg.Add(erg);
                    }
                }
                return lstErg;
            }
        }
    }
}
