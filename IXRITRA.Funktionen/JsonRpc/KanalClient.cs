/*
 * Connects to a host over TLS and multiplexes the encrypted stream, so several named JSON-RPC
 * channels can share one TCP connection. ConnectAsync must finish before VerbindeMitKanalAsync,
 * because the latter needs the multiplexing stream that ConnectAsync creates. Each channel then
 * gets its own JsonRpc, built with the formatter chosen in the constructor.
 */
using IXRITRA.Logging;
using Nerdbank.Streams;
using Serilog;
using System;
using System.Net;
using System.Net.Security;
using System.Net.Sockets;
using System.Security;
using System.Security.Authentication;
using System.Security.Cryptography.X509Certificates;
using System.Threading.Tasks;

namespace IXRITRA.Funktionen.JsonRpc
{
    public class KanalClient : IDisposable
    {
        private TcpClient _client { get; set; }
        public TcpClient TcpClient { get { return _client; } }
        private Nerdbank.Streams.MultiplexingStream _multiplexingStream { get; set; }
        public Nerdbank.Streams.MultiplexingStream MultiplexingStream { get { return _multiplexingStream; } }
        private Serilog.ILogger _logger = SerilogExtension.Logger.ForContext<KanalClient>();
        /// <summary>
        /// Default only; the constructor always overwrites it.
        /// </summary>
        private eMessageFormatter _messageFormatter = eMessageFormatter.NewtonsoftJsonFormatter;

        /// <summary>
        /// Neue Instanz erstellen
        /// </summary>
        /// <param name="messageFormatter"></param>
        public KanalClient(eMessageFormatter messageFormatter)
        {
            _logger.TraceStart(".ctor");
            _client = new TcpClient();
            _messageFormatter = messageFormatter;
        }

        /// <summary>
        /// Verbindet async mit dem Host
        /// </summary>
        /// <param name="addresses">IP Adressen des Hosts</param>
        /// <param name="port">Port</param>
        /// <exception cref="ArgumentNullException">Wenn RPCVerbindungszeichenfolge null ist</exception>
        public async Task ConnectAsync(IPAddress[] addresses, int port)
        {
            _logger.TraceStart(nameof(ConnectAsync));
            _logger.Debug("IP-Adressen @0", addresses);
            _logger.Debug("Port @0", port);
            try
            {
                await _client.ConnectAsync(addresses, port);
                
                _logger.Information("verwende SSL Stream");
                var clientStream = new SslStream(_client.GetStream(), false, new RemoteCertificateValidationCallback(ValidateClientCertificate), null, EncryptionPolicy.RequireEncryption);
                _logger.Debug("AuthenticateAsClient");
                // The text of the first address is the expected server name, and revocation is
                // checked; with the callback below, a certificate that does not match that name
                // fails the handshake.
                clientStream.AuthenticateAsClient(addresses[0].ToString(), null, SslProtocols.Tls12, true);
                _logger.Debug("Schalte MultiplexingStream Stream auf");
                // Both sides must set up a multiplexing stream over their TLS stream before
                // channels can be offered or accepted.
                _multiplexingStream = await Nerdbank.Streams.MultiplexingStream.CreateAsync(clientStream);
            }
            catch (Exception e)
            {
                Funktionen.Logger.Error(e);
                throw e;
            }
        }

        public async Task<T> VerbindeMitKanalAsync<T>(string Kanelbezeichnung)
        {
            _logger.TraceStart(nameof(VerbindeMitKanalAsync));
            _logger.Debug("Kanalbezeichnung {@0}", Kanelbezeichnung);
            // Waits until the remote side offers a channel with this name; the name must match the
            // host's exactly.
            var Channel = await _multiplexingStream.AcceptChannelAsync(Kanelbezeichnung);
            var rpc = new StreamJsonRpc.JsonRpc(JsonRpcFunktionen.BuildMessageHandler(_messageFormatter, Channel.AsStream()));
            var ret = (T)rpc.Attach(typeof(T));
            // The proxy is attached before listening starts; without StartListening, no responses
            // would be read from the channel.
            rpc.StartListening();
            _logger.Information("Attach Interface");
            return ret;
        }

        /// <summary>
        /// Accepts the server certificate only when the platform reported no policy errors, such as
        /// an untrusted chain or a wrong name.
        /// </summary>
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
    }
}
