/*
 * Shared settings for the JSON-RPC code: the UDP discovery port and the System.Text.Json options.
 */
using IXRITRA.Logging;
using Newtonsoft.Json;
using Serilog;
using System.Net.NetworkInformation;
using System.Net.Sockets;

namespace IXRITRA.Funktionen.JsonRpc
{
    public class JsonRpcKonstanten
    {
        public static int UDPBroadCastPort = 9876;

        /// <summary>
        /// Includes fields, but skips read-only fields and properties when serializing.
        /// </summary>
        public static System.Text.Json.JsonSerializerOptions StandardJsonSerializerOptions { get; set; } = new System.Text.Json.JsonSerializerOptions()
        {
            IgnoreReadOnlyFields = true,
            IgnoreReadOnlyProperties = true,
            IncludeFields = true
        };
    }
}
