/*
 * Wraps an HttpClient whose base address and timeout come from Einstellungen, and calls two JSON
 * GET endpoints of a versioned API. PingAsync turns any failure into false, while UhrzeitAsync
 * lets errors reach the caller. Both rewrite the Accept header before each request.
 */
using IXRITRA.Funktionen.Proxy;
using IXRITRA.Logging;
using Serilog;
using System;
using System.Net.Http;
using System.Net.Http.Headers;
using System.Threading.Tasks;

namespace IXRITRA.Funktionen.WebApi
{

    public class WebApiClient : HttpClient
    {

        public WebApiClient(HttpMessageHandler handler) : base(handler)
        {
            BaseAddress = Einstellungen.BaseAdress;
            
            Timeout = Einstellungen.Timeout;
        }

        /// <summary>
        /// Uses GsProxy.HttpClientHandler as the message handler; the other constructor accepts any
        /// handler.
        /// </summary>
        public WebApiClient() : base(GsProxy.HttpClientHandler)
        {
            BaseAddress = Einstellungen.BaseAdress;
            
            Timeout = Einstellungen.Timeout;
        }

        public async Task<bool> PingAsync()
        {
            try
            {
                // The Accept headers are set on the shared default headers, so they also apply to
                // all other requests from this client.
                DefaultRequestHeaders.Accept.Clear();
                DefaultRequestHeaders.Accept.Add(new MediaTypeWithQualityHeaderValue("application/json"));
                HttpResponseMessage response = await this.GetAsync("api/v1/ping/");
                response.EnsureSuccessStatusCode();
                // The body is read as a JSON string, and ToUpper makes the check case-insensitive,
                // so "pong" and "Pong" both give true; a null body throws and ends up as false.
                string Antwort = await response.Content.ReadAsAsync<string>();
                // Every failure, including network errors and non-success status codes, ends up as
                // false and is logged.
                return Antwort.ToUpper() == "PONG";
            }
            catch(Exception ex)
            {
                SerilogExtension.Logger.ForContext(typeof(WebApiClient)).Error(ex, "");
                return false;
            }
        }

        public async Task<DateTime> UhrzeitAsync()
        {
            DefaultRequestHeaders.Accept.Clear();
            DefaultRequestHeaders.Accept.Add(new MediaTypeWithQualityHeaderValue("application/json"));
            HttpResponseMessage response = await this.GetAsync("api/v1/uhrzeit/");
            // A non-success status throws HttpRequestException here, and unlike in PingAsync it
            // reaches the caller.
            response.EnsureSuccessStatusCode();
            return await response.Content.ReadAsAsync<DateTime>();
        }
    }
}
