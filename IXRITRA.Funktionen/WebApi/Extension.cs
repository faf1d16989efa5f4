/*
 * HTTP helpers for typed content. PostAsJsonAsync serializes an object with System.Text.Json and
 * posts it as UTF-8 application/json. ReadAsAsync chooses a deserializer from the content's media
 * type.
 */
using System;
using System.Net.Http;
using System.Net.Http.Headers;
using System.Text;
using System.Threading.Tasks;


namespace IXRITRA.Funktionen.WebApi
{
	public static class Extension
	{

        public async static Task<HttpResponseMessage> PostAsJsonAsync<T>(this WebApiClient client, string requestUri, T obj)
        {
            var json = System.Text.Json.JsonSerializer.Serialize(obj);

            var Rückmeldung = await client.PostAsync(requestUri, new StringContent(json, Encoding.UTF8, "application/json"));

            return Rückmeldung;

        }

        public async static Task<T> ReadAsAsync<T>(this HttpContent Content)
        {
            // Only the exact media types application/json (handled by Json.NET) and
            // application/xml (handled by XmlSerializer) are supported; any other type returns
            // default(T).
            if (Content.Headers.ContentType.MediaType == "application/json")
            {
                var json = await Content.ReadAsStringAsync();
                var Rückgabe = Newtonsoft.Json.JsonConvert.DeserializeObject<T>(json); 
                return Rückgabe;
            }
            else if ( Content.Headers.ContentType.MediaType == "application/xml")
            {
                System.Xml.Serialization.XmlSerializer serializer = new System.Xml.Serialization.XmlSerializer(typeof(T));

                using (var reader = await Content.ReadAsStreamAsync())
                {
                    var Rückgabe = (T)serializer.Deserialize(reader);
                    return Rückgabe;
                }

            }
            return default;

        }

	}
}
