/*
 * Holds one process-wide proxy setting and hands out HTTP handlers that use it. SetProxy stores
 * the proxy. Each read of HttpClientHandler builds a new handler and applies the proxy only if one
 * is set. Handlers built before a SetProxy call keep the setting they were created with.
 */
using IXRITRA.Logging;
using System.Net;

namespace IXRITRA.Funktionen.Proxy
{
    public class GsProxy
    {
        public static System.Net.Http.HttpClientHandler HttpClientHandler
        {
            get
            {
                var httpClientHandler = new System.Net.Http.HttpClientHandler();
                if (WebProxy != null)
                {
                    httpClientHandler.Proxy = WebProxy;
                    httpClientHandler.UseProxy = true;
                }
                return httpClientHandler;

            }
        }

        public static WebProxy WebProxy { get; private set; }

        public static void SetProxy(WebProxy webProxy)
        {
            var log = Logging.SerilogExtension.Logger.ForContext<GsProxy>();
            log.TraceStart("SetProxy");
            GsProxy.WebProxy = webProxy;
        }
    }
}
