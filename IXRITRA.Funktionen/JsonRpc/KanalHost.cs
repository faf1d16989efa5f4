/*
 * Runs a TLS-only TCP server that exposes several JSON-RPC targets to each client over one
 * connection. StartMitSsl stops any earlier run and starts an accept loop. Each accepted socket is
 * authenticated as a TLS 1.2 server with the given certificate and wrapped in a multiplexing
 * stream, and one channel per IKanal is offered under its KanalBezeichnung. Each channel gets its
 * own JsonRpc bound to that kanal, and ClientConnected reports it. Stop cancels the loop and stops
 * the listener.
 */
using IXRITRA.Funktionen.Configuration;
using IXRITRA.Logging;
using Nerdbank.Streams;
using Newtonsoft.Json.Serialization;
using StreamJsonRpc;
using System;
using System.Collections.Generic;
using System.IO.Pipelines;
using System.Net;
using System.Net.Security;
using System.Net.Sockets;
using System.Security.Authentication;
using System.Security.Cryptography.X509Certificates;
using System.Threading;
using System.Threading.Tasks;

namespace IXRITRA.Funktionen.JsonRpc
{
    public class PortChangedEventArgs
    {
        public PortChangedEventArgs(int Port)
        {
            this.Port = Port;
        }
        public int Port { get; }
    }
    public class KanalHost
    {

        public delegate void PortChangedEventHandler(object sender, PortChangedEventArgs e);

        public delegate void ClientConnectedEventHandler(object sender, string Kanel, StreamJsonRpc.JsonRpc client);

        public event PortChangedEventHandler PortChanged;

        public event ClientConnectedEventHandler ClientConnected;

        private Serilog.ILogger _logger = Logging.SerilogExtension.Logger.ForContext<KanalHost>();

        private eMessageFormatter _messageFormatter = null;
        /// <summary>
        /// Beim Erstellen der Instanz wird ein TcpListener für den angegebenen Port instanziert, der aber erst gestartet wird,
        /// wenn explizit durch die Methode "StartMitSsl" der Client Server gestartet wird.
        /// </summary>
        public KanalHost(int Port, eMessageFormatter messageFormatter)
        {
            _messageFormatter = messageFormatter;
            // No handlers can be attached yet, so setting Port here raises PortChanged for nobody;
            // with 0 the value is unchanged and no event is raised.
            this.Port = Port;
            _TcpListener = new TcpListener(IPAddress.Any, Port);
        }

        private int _Port = 0;

        public int Port { get { return _Port; } private set { if (value != _Port) { _Port = value; PortChanged?.Invoke(this, new PortChangedEventArgs(value)); } } }

        private TcpListener _TcpListener;
        public TcpListener TcpListener { get { return _TcpListener; } }

        /// <summary>
        /// Replaced on each StartMitSsl; the accept loop keeps its own copy, so a restart does not
        /// mix up an older loop with the new one.
        /// </summary>
        private CancellationTokenSource _serverCts = null;

        private async void _Start(X509Certificate2 sslCertifikat, IEnumerable<IKanal> lstKanäle)
        {
            var serverCts = _serverCts;
            _logger.TraceStart();
            _logger.Information("Warte auf eingehende Verbidungen");
            _TcpListener.Start();

            Port = int.Parse(_TcpListener.LocalEndpoint.ToString().Split(':')[1]);
            _logger.Debug($"verwende Port: {Port}");

            // Cancellation is checked between accepts. Stop also stops the listener, which ends a
            // waiting AcceptTcpClient.
            while (!serverCts.IsCancellationRequested)
            {

                try
                {
                    var tcpClient = _TcpListener.AcceptTcpClient();
                    _logger.Information("Client verbunden");
                    // Handshake and channel setup run off the accept loop, so a slow client does
                    // not hold up the next accept; failures are logged per client.
                    _ = Task.Run(async () =>
                    {
                        try
                        {


                    _logger.Information("erstelle SSL Verschlüsselung");
                    var sslStream = new SslStream(tcpClient.GetStream(), leaveInnerStreamOpen: false, userCertificateValidationCallback: null, userCertificateSelectionCallback: null, encryptionPolicy: EncryptionPolicy.RequireEncryption);

                    // No client certificate is requested, and only TLS 1.2 is enabled.
                    await sslStream.AuthenticateAsServerAsync(sslCertifikat, clientCertificateRequired: false, enabledSslProtocols: SslProtocols.Tls12, checkCertificateRevocation: false);
                    var mp = await MultiplexingStream.CreateAsync(sslStream);

                    foreach (var kanal in lstKanäle)
                    {
                        // Offers run concurrently and are not awaited; each completes once the
                        // client accepts that channel name.
                        Task.Run(async () =>
                        {


                            _logger.Information("OfferChannelAsync(" + kanal.KanalBezeichnung + ")");
                            var channel = await mp.OfferChannelAsync(kanal.KanalBezeichnung);

                            _logger.Information("JsonRpc.Attach (" + kanal.KanalBezeichnung + ")");
                            var rpc = new StreamJsonRpc.JsonRpc(JsonRpcFunktionen.BuildMessageHandler(_messageFormatter, channel.AsStream()));
                            rpc.AddLocalRpcTarget(kanal);
                            rpc.StartListening();
                            ClientConnected?.Invoke(this, kanal.KanalBezeichnung, rpc);
                        });
                    }
                        }
                        catch (Exception ex)
                        {
                            Funktionen.Logger.Error("", ex);
                        }
                    });
                }
                catch (Exception ex)
                {
                    // When Stop stops the listener, the waiting accept throws and lands here; the
                    // loop then sees the cancellation and ends.
                    Funktionen.Logger.Error("", ex);
                }
            }
            // Stops the listener only if no newer start has replaced the token, so a finishing old
            // loop leaves a restarted listener running.
            if (_serverCts == serverCts)
                _TcpListener.Stop();
        }

        public void StartMitSsl(IEnumerable<IKanal> kanäle, X509Certificate2 sslCertifikat )
        {

            _logger.TraceStart();
            if (sslCertifikat == null)
            {
                throw new NotSupportedException("Ein SSL Zertifikat muss angegeben sein. Es werden nur verschlüsselte Verbindungen unterstützt.");
            }

            // Cancels any running loop first; the new loop then restarts the shared listener.
            this.Stop();

            _serverCts = new CancellationTokenSource();
            _ = Task.Run(() => _Start(sslCertifikat, kanäle), _serverCts.Token);
        }

        /// <summary>
        /// Signals cancellation and stops the listener, so a waiting accept ends.
        /// </summary>
        public void Stop()
        {
            if (_serverCts != null)
            {
                _serverCts.Cancel();
                _TcpListener.Stop();
            }
        }
    }
}
