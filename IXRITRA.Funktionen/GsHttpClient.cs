/*
 * HttpClient subclass whose parameterless constructor sends requests through the shared GsProxy
 * handler; the other constructor accepts any handler.
 */
using IXRITRA.Funktionen.Proxy;
using Serilog;
using System.Net.Http;
using System.Net.Http.Headers;

namespace IXRITRA.Funktionen
{
    public class GsHttpClient : HttpClient
    {

        public GsHttpClient() : base(GsProxy.HttpClientHandler) { }
        public GsHttpClient(HttpMessageHandler messageHandler) : base(messageHandler) { }

    }
}
