/*
 * Describes a TCP link to an XNP endpoint. The remote endpoint's address and port are turned into
 * strings, with the port formatted in the invariant culture, and passed to the interop connect,
 * create and switch calls. The local endpoint is stored, but none of those calls use it. The
 * defaults point both endpoints at loopback: local on port 0 and remote on 5555.
 */
using System.Net;
using System.Globalization;

namespace Brimeto.Xnp.Wrapper
{
    internal class XnpTcpLinkInfo : XnpLinkInfo
    {
        /// <summary>
        /// Port 0 in an IPEndPoint lets the system pick any free local port.
        /// </summary>
        public const int DefaultLocalPortNumber = 0;
        public const int DefaultRemotePortNumber = 5555;

        /// <summary>
        /// Both defaults are built once, at type initialization, from the constants above.
        /// </summary>
        public static IPEndPoint DefaultLocalIPEndpoint = new IPEndPoint(IPAddress.Loopback, XnpTcpLinkInfo.DefaultLocalPortNumber);
        public static IPEndPoint DefaultRemoteIPEndpoint = new IPEndPoint(IPAddress.Loopback, XnpTcpLinkInfo.DefaultRemotePortNumber);

        public override string Description
        {
            get { return string.Format("{0} to {1}:{2}", LinkType, RemoteEndpoint.Address.ToString(), RemoteEndpoint.Port); }
        }

        public override uint ConnectionTimeoutMs
        {
            // Ten seconds, against thirty for the Cirronet link.
            get { return 10000;}
        }

        private IPEndPoint localEndpoint;
        public IPEndPoint LocalEndpoint
        {
            get { return localEndpoint; }
            private set { localEndpoint = value; }
        }

        private IPEndPoint remoteEndpoint;
        public IPEndPoint RemoteEndpoint
        {
            get { return remoteEndpoint; }
            private set { remoteEndpoint = value; }
        }

        /// <summary>
        /// Neither endpoint is checked here; a null RemoteEndpoint only throws later, from
        /// Description or a link call.
        /// </summary>
        public XnpTcpLinkInfo(IPEndPoint localEndpoint, IPEndPoint remoteEndpoint)
            : base("TcpLink")
        {
            LocalEndpoint = localEndpoint;
            RemoteEndpoint = remoteEndpoint;
        }
        #region XnpLinkInfo implementation
        public override int ConnectLink(uint connectTimeout, Brimeto.Xnp.XnpClient.Interop.XnpClientApi.XnpEventCallback eventCallback, Brimeto.Xnp.XnpClient.Interop.XnpClientApi.XnpConnectCallback connectCallback, ref uint linkHandle, ref uint clientAddress, uint pingTimeout)
        {
            // The invariant culture keeps the port string free of culture-specific formatting;
            // connectTimeout and pingTimeout pass through unchanged.
            return Brimeto.Xnp.XnpClient.Interop.XnpClientApi.CallXnpConnectLink(RemoteEndpoint.Address.ToString(), RemoteEndpoint.Port.ToString(CultureInfo.InvariantCulture), connectTimeout,
                   eventCallback, connectCallback, ref linkHandle, ref clientAddress, pingTimeout);
        }

        public override int CreateLink(Brimeto.Xnp.XnpClient.Interop.XnpClientApi.XnpEventCallback eventCallback, Brimeto.Xnp.XnpClient.Interop.XnpClientApi.XnpConnectCallback connectCallback, ref uint linkHandle, uint pingTimeout)
        {
            // Uses the same address and port strings as ConnectLink, but takes no connect timeout
            // and gives no client address.
            return Brimeto.Xnp.XnpClient.Interop.XnpClientApi.CallXnpCreateLinkTcp(RemoteEndpoint.Address.ToString(), RemoteEndpoint.Port.ToString(CultureInfo.InvariantCulture), eventCallback, connectCallback, ref linkHandle, pingTimeout);
        }

        public override int SwitchTo(uint linkHandle, uint connectTimeout, uint pingTimeout)
        {
            // Passes the existing linkHandle together with this link's remote address and port.
            return Brimeto.Xnp.XnpClient.Interop.XnpClientApi.CallSwitchLinkToTcp(linkHandle, RemoteEndpoint.Address.ToString(), RemoteEndpoint.Port.ToString(CultureInfo.InvariantCulture),
                    connectTimeout, pingTimeout);
        }
        #endregion
    }
}
