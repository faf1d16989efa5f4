using IXRITRA.Logging;
using Newtonsoft.Json;
using Serilog;
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Security;
using System.Net.Sockets;
using System.Security;
using System.Security.Authentication;
using System.Security.Cryptography.X509Certificates;
using System.Threading;
using System.Threading.Tasks;

namespace IXRITRA.Funktionen.JsonRpc
{
    public class Client<T> : IDisposable
    {
        private TcpClient _client;
        /// <summary>
        /// TcpClient für diesen Client. Kann verwendet werden um dierekt auf den IP,AdressFalimily usw. zuzugreifen
        /// </summary>
        public TcpClient TcpClient { get { return _client; } }

        /// <summary>
        /// Neue Instanz von Client
        /// </summary>
        public Client()
        {
            _client = new TcpClient();
        }

        /// <summary>
        /// Verbindet ans Host
        /// </summary>
        /// <param name="RPCVerbindungszeichenfolge">RPC Verbindungszeichenfolge vom Host</param>
        /// <param name="SslVerwenden">Gibt an ob SSL verwendet werden soll</param>
        /// <param name="ClientTarget">Optional kann einen Objeckt übergeben werden. Wenn ein Objekt verwendet wird muss das Interface T implementiert sein.</param>
        /// <returns>Interface zum Host</returns>
        /// <exception cref="ArgumentNullException">Wenn RPCVerbindungszeichenfolge null ist</exception>
        public async Task<T> ConnectAsync(string RPCVerbindungszeichenfolge, bool SslVerwenden, object ClientTarget)
        {
            Funktionen.Logger.TraceStart(nameof(ConnectAsync));
            Funktionen.Logger.Debug("RPCVerbindungszeichenfolge:" + RPCVerbindungszeichenfolge);
            //remove RPC prefix, um verbindung aus JSON zu übernehmen
            if (RPCVerbindungszeichenfolge.StartsWith("RPC=")) RPCVerbindungszeichenfolge = RPCVerbindungszeichenfolge.Remove(0, 4);
            //Über : splitten;
            string[] spl = RPCVerbindungszeichenfolge.Split(':');
            if (spl.Length != 2)
            {
                Funktionen.Logger.Information(string.Format("RPCVerbindungszeichenfolge Split Length {0}", spl.Length));
                return default(T);
            }

            if (IPAddress.TryParse(spl[0], out IPAddress ip))
            {
                if (int.TryParse(spl[1], out int port))
                {
                    return await ConnectAsync(new IPAddress[] { ip }, port, SslVerwenden, ClientTarget);
                }
                else
                {
                    Funktionen.Logger.Information("Port konnte nicht nach INT konvertiert werden " + spl[1]);
                }
            }
            else
            {
                Funktionen.Logger.Information("IPAdresse konnte nicht nach IPAdresse konvertiert werden " + spl[0]);
            }
            return default(T);

        }


        /// <summary>
        /// Verbindet async mit dem Host
        /// </summary>
        /// <param name="address">IP Adresse des Hosts</param>
        /// <param name="port">Port</param>
        /// <param name="SslVerwenden">Gibte an ob SSL verwendet werden soll</param>
        /// <param name="ClientTarget">Optional kann einen Objeckt übergeben werden. Wenn ein Objekt verwendet wird muss das Interface T implementiert sein.</param>
        /// <returns>Funktionsrückgabe vomt Typ T</returns>
        /// <exception cref="ArgumentNullException">Wenn RPCVerbindungszeichenfolge null ist</exception>
        public async Task<T> ConnectAsync(IPAddress address, int port, bool SslVerwenden, object ClientTarget)
        {
            return await ConnectAsync(new IPAddress[] { address }, port, SslVerwenden, ClientTarget);
        }

        /// <summary>
        /// Verbindet async mit dem Host
        /// </summary>
        /// <param name="addresses">IP Adressen des Hosts</param>
        /// <param name="port">Port</param>
        /// <param name="SslVerwenden">Gibte an ob SSL verwendet werden soll</param>
        /// <param name="ClientTarget">Optional kann einen Objeckt übergeben werden. Wenn ein Objekt verwendet wird muss dass Interface T implementiert sein.</param>
        /// <returns>Funktionsrückgabe vomt Typ T</returns>
        /// <exception cref="ArgumentNullException">Wenn RPCVerbindungszeichenfolge null ist</exception>
        public async Task<T> ConnectAsync(IPAddress[] addresses, int port, bool SslVerwenden, object ClientTarget)
        {
            try
            {
                if (ClientTarget != null)
                {
                    if (!ClientTarget.GetType().GetInterfaces().Contains(typeof(T)))
                    {
                        Funktionen.Logger.Warning("!!! HINWEIS !!! ClientTarget ist nicht vom Typ T;");
                    }
                    else
                    {
                        Funktionen.Logger.Information("Verwende ClientTarget");
                    }
                }
                Funktionen.Logger.Information("Verbinde zu Server");
                await _client.ConnectAsync(addresses, port);
                if (ClientTarget == null) Funktionen.Logger.Information("Attach Stream");
                else Funktionen.Logger.Information("Attach ClientTarget");
                Stream stream;
                if (SslVerwenden)
                {
                    var clientStream = new SslStream(_client.GetStream(), false, new RemoteCertificateValidationCallback(ValidateClientCertificate), null, EncryptionPolicy.RequireEncryption);
                    clientStream.AuthenticateAsClient(addresses[0].ToString(), null, SslProtocols.Tls12, true);
                    stream = clientStream;
                }
                else
                {
                    stream = _client.GetStream();
                }
                var rpc = StreamJsonRpc.JsonRpc.Attach(stream, ClientTarget);
                Funktionen.Logger.Information("Attach Interface");
                return (T)rpc.Attach(typeof(T));
            }
            catch (Exception e)
            {
                Funktionen.Logger.Error(e);
                throw e;
            }
        }

        private bool ValidateClientCertificate(object sender, X509Certificate certificate, X509Chain chain, SslPolicyErrors sslPolicyErrors)
        {
            return sslPolicyErrors == SslPolicyErrors.None;
        }

        /// <summary>
        /// Disconnect
        /// </summary>
        public void Dispose()
        {
            _client.Close();
            _client.Dispose();
        }

        /// <summary>
        /// Verbindet sich über UDP BroadCast per Autoconnect
        /// </summary>
        /// <param name="Header">Header im UDP BroadCast nach dem gehört gehört werden muss</param>
        /// <param name="ct">CancelationToken zum beenden</param>
        /// <param name="SslVerwenden">Gibte an ob SSL verwendet werden soll</param>
        /// <param name="ClientTarget">Optional kann einen Objeckt übergeben werden. Wenn ein Objekt verwendet wird muss dass Interface T implementiert sein.</param>
        /// <returns>Verbindung vom Typ T</returns>
        public async Task<T> AutoConnectAsync(string Header, CancellationToken ct, bool SslVerwenden, object ClientTarget)
        {
            //sicher stellen dass der Header mit "_" beendet ist
            if (!Header.EndsWith("_"))
            {
                Header = Header + "_";
            }
            using (var udpClient = new UdpClient())
            {
            udpClient.Client.Bind(new IPEndPoint(IPAddress.Any, JsonRpcKonstanten.UDPBroadCastPort));
            udpClient.EnableBroadcast = true;
            using (ct.Register(() => udpClient.Close()))
            while (!ct.IsCancellationRequested)
            {
                UdpReceiveResult erg;
                try { erg = await udpClient.ReceiveAsync(); }
                catch (Exception) when (ct.IsCancellationRequested) { break; }
                string strData = System.Text.Encoding.UTF8.GetString(erg.Buffer);
                if (!string.IsNullOrWhiteSpace(strData))
                {
                    if (strData.StartsWith(Header))
                    {
                        int Port = 0;
                        List<IPAddress> lstAdressen = new List<IPAddress>();
                        string[] Adressen = strData.Remove(0, Header.Length).Split('|');
                        foreach (var Adresse in Adressen)
                        {
                            string[] Teiler = Adresse.Split(':');
                            lstAdressen.Add(IPAddress.Parse(Teiler[0]));
                            Port = int.Parse(Teiler[1]);
                        }

                        return await ConnectAsync(lstAdressen.ToArray(), Port, SslVerwenden, ClientTarget);
                    }
                }
            }
            }
            return default(T);
        }
    }
}
