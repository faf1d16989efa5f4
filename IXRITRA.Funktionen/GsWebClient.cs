/*
 * WebClient subclass that, when constructed, logs a trace start and uses GsProxy.WebProxy as its
 * proxy if one is set; otherwise it keeps the default proxy.
 */
using IXRITRA.Funktionen.Proxy;
using IXRITRA.Logging;
using System.Net;
using System.Net.Http;
using System.Net.Http.Headers;

namespace IXRITRA.Funktionen
{
    public class GsWebClient : WebClient
    {
        public GsWebClient()
        {
            var logger = SerilogExtension.Logger.ForContext<GsWebClient>();
            logger.TraceStart();

            if (GsProxy.WebProxy != null)
            {
                logger.Information("verwende WebProxy");
                Proxy = GsProxy.WebProxy;
            }
        }

    }
}
