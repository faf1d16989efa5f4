/*
 * Runs a JSON-RPC server over TCP. Start cancels any earlier run and starts a background loop that
 * accepts clients one after another. For each client it attaches the server target to the
 * connection's stream and, when a ClientConnected handler is set, passes that handler a proxy of
 * type T for calls back to the client. After the listener starts, the port is read back from it,
 * so a requested port of 0 becomes the one the system assigned, and PortChanged reports it.
 * GetRpcZugangsData and the obsolete UDP broadcast publish the local IPv4 addresses together with
 * that port.
 */
using IXRITRA.Logging;
using Newtonsoft.Json;
using Serilog;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Net;
using System.Net.NetworkInformation;
using System.Net.Sockets;
using System.Threading;
using System.Threading.Tasks;

namespace IXRITRA.Funktionen.JsonRpc
{
    public class Host<T>
    {
        public delegate void ClientConnectedEventHandler(object sender, T client);
        public delegate void PortChangedEventHandler(object sender, PortChangedEventArgs e);

        public event PortChangedEventHandler PortChanged;
        public event ClientConnectedEventHandler ClientConnected;

        private int _Port = 0;
        /// <summary>
        /// Port auf dem gehorcht wird
        /// </summary>
        public int Port
        {
            get { return _Port; }
            private set
            {
                // Equal values are ignored, so PortChanged fires only on a real change, for
                // example from 0 to the assigned port after Start.
                if (value != _Port)
                {
                    _Port = value;
                    PortChanged?.Invoke(this, new PortChangedEventArgs(value));
                }
            }
        }

        private TcpListener _TcpListener;
        /// <summary>
        /// Direkter Zugriff auf den internen TCP Listener
        /// </summary>
        public TcpListener TcpListener { get { return _TcpListener; } }

        UdpClient UDP;
        System.Threading.CancellationTokenSource BroadCastCts;
        System.Threading.CancellationTokenSource ServerCts;

        /// <summary>
        /// Verbindet sich zum Client, wenn Client Objekt implementiert wurde.
        /// </summary>
        public T Client { get; private set; }

        /// <summary>
        /// Neue Instanz von Server
        /// </summary>
        /// <param name="Port">Port der verwendet werden soll. Bei 0 wird ein Standart Port aus dem IP4 Range verwendet</param>
        public Host(int Port)
        {
            this.Port = Port;
            _TcpListener = new TcpListener(IPAddress.Any, Port);
        }

        public Host() : this(0)
        {
        }

        private void _Start(T ServerTarget)
        {
            Funktionen.Logger.Information("Warte auf eingehende Verbidungen");
            // Keeps this run's source so that a later Start, which replaces ServerCts, does not
            // change what this loop checks.
            CancellationTokenSource cts = ServerCts;
            _TcpListener.Start();
            this.Port = int.Parse(_TcpListener.LocalEndpoint.ToString().Split(':')[1]);
            Funktionen.Logger.Debug($"verwende Port: {Port}");
            while (!cts.IsCancellationRequested)
            {
                // Blocks until a client connects; each connection gets its own JsonRpc instance
                // bound to the same ServerTarget.
                TcpClient client = _TcpListener.AcceptTcpClient();
                Funktionen.Logger.Information("Client verbdunden");
                Funktionen.Logger.Information("Verbinde Server Objekt");
                StreamJsonRpc.JsonRpc rpc = StreamJsonRpc.JsonRpc.Attach(client.GetStream(), ServerTarget);
                if (ClientConnected != null)
                {
                    Funktionen.Logger.Information("Verbinde zum Client Objekt");
                    // A proxy is only created when a handler listens for ClientConnected, because
                    // otherwise nothing would receive it.
                    T proxy = (T)rpc.Attach(typeof(T));
                    ClientConnected(this, proxy);
                }
                else
                {
                    Funktionen.Logger.Warning("keine Bi direktionale Verbindung; ClientConnected Event nicht aufgeschaltet");
                }
            }
            // Stops the listener only if no newer Start has put another source in place, so an old
            // loop that ends does not stop the listener of the new run.
            if (ServerCts == cts)
                _TcpListener.Stop();
        }

        /// <summary>
        /// Startet Server
        /// </summary>
        public void Start(T Objekt)
        {
            // Cancels any previous run first, then starts the accept loop on a thread-pool task
            // with a fresh source.
            Stop();
            ServerCts = new CancellationTokenSource();
            System.Threading.Tasks.Task.Run(() => _Start(Objekt), ServerCts.Token);
        }

        /// <summary>
        /// Rückgabenwert als String für Socket
        /// Muster 
        /// RPC={IPAdresse}:{Port}|...
        /// </summary>
        /// <returns></returns>
        public string GetRpcZugangsData()
        {
            List<string> erg = new List<string>();
            // One entry per address from LokaleIPAddressen, each with the same Port; if there are
            // no such addresses, the result is just RPC=.
            foreach (var adr in LokaleIPAddressen())
                erg.Add(adr.ToString() + ":" + Port.ToString());
            return "RPC=" + String.Join("|", erg);
        }

        /// <summary>
        /// Stopt den Server.
        /// </summary>
        public void Stop()
        {
            if (ServerCts != null)
            {
                ServerCts.Cancel();
                _TcpListener.Stop();
            }
        }

        /// <summary>
        /// Gibt alle IP Adressen der Lokalen schnittstellen zurück
        /// </summary>
        /// <returns></returns>
        public IPAddress[] LokaleIPAddressen()
        {
            // Keeps only interfaces that list at least one gateway, takes their IPv4 unicast
            // addresses and removes duplicates.
            var erg = NetworkInterface.GetAllNetworkInterfaces()
				.Where(x => x.GetIPProperties().GatewayAddresses.Any())
                .SelectMany(x => x.GetIPProperties().UnicastAddresses)
                .Where(x => x.Address.AddressFamily == AddressFamily.InterNetwork)
                .Select(x => x.Address)
                .ToArray()
                .Distinct();
            return erg.ToArray();
        }
        
        /// <summary>
        /// Nicht verwenden. Ist im MAC Netwerk
        /// </summary>
        [Obsolete]
        public void StartBroadCast(string Präfix)
        {
            // A blank prefix falls back to a default; the trailing underscore matches what
            // Client.AutoConnectAsync expects before the address list.
            if (string.IsNullOrWhiteSpace(Präfix))
            {
                Präfix = "GsJsonRpc";
            }
            if (!Präfix.EndsWith("_")) Präfix += "_";

            StopBroadcast();
            BroadCastCts = new System.Threading.CancellationTokenSource();
            var BrIp = new IPEndPoint(IPAddress.Broadcast.Address, JsonRpcKonstanten.UDPBroadCastPort);
            UDP = new UdpClient();
            // The payload is built once, so the port and addresses at call time go out with every
            // broadcast, for example prefix_a:p|b:p.
            byte[] strData = System.Text.Encoding.UTF8.GetBytes(Präfix + String.Join("|", LokaleIPAddressen().Select(x => x.ToString() + ":" + Port.ToString())));

            Task.Run(new Action(() =>
            {

                // Sends once per second until StopBroadcast cancels; the check runs only between
                // sends, so one more packet may go out after cancelling.
                while (!BroadCastCts.IsCancellationRequested)
                {
                    UDP.Send(strData, strData.Length, BrIp);
                    Thread.Sleep(1000);
                }
            }), BroadCastCts.Token);
        }

        public void StopBroadcast()
        {
            if (BroadCastCts != null)
                BroadCastCts.Cancel();
        }

    }

    /// <summary>
    /// Carries the new port value to PortChanged handlers.
    /// </summary>
    public class PortChangedEventArgs
    {
        public int Port;
        public PortChangedEventArgs(int Port)
        {
            this.Port = Port;
        }
    }
}
