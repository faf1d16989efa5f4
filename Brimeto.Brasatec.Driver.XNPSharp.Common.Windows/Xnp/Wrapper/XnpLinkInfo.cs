/*
 * Abstract description of one kind of XNP client link: a fixed link type name, a timeout offset,
 * and the interop calls that connect, create or switch a link. Subclasses pass the type name
 * through the protected constructor and implement the three link calls, the description and the
 * connection timeout.
 */
using Brimeto.Xnp.XnpClient.Interop;

namespace Brimeto.Xnp.Wrapper
{
    /// <summary>
    /// Defines XnpLinkInfo.
    /// </summary>
    internal abstract class XnpLinkInfo
    {
        private string linkType;
        private ushort timeoutOffset;

        /// <summary>
        /// Constructor.
        /// </summary>
        /// <remarks>
        /// Empty constructor not to be used.
        /// </remarks>
        private XnpLinkInfo() { }

        /// <summary>
        /// Constructor.
        /// </summary>
        /// <param name="linkType">LinkType.</param>
        protected XnpLinkInfo(string linkType)
        {
            LinkType = linkType;
        }

        public string LinkType
        {
            get { return linkType; }
            private set { linkType = value; }
        }

        /// <summary>
        /// Defaults to 0; only subclasses can set it.
        /// </summary>
        public ushort TimeoutOffset
        {
            get { return timeoutOffset; }
            protected set { timeoutOffset = value; }
        }

        public abstract string Description { get; }

        public abstract uint ConnectionTimeoutMs { get; }

        /// <summary>
        /// Connect without learning
        /// </summary>
        /// <param name="connectTimeout">timeout for learning and connecting</param>
        public abstract int ConnectLink(uint connectTimeout, XnpClientApi.XnpEventCallback eventCallback, XnpClientApi.XnpConnectCallback connectCallback, ref uint linkHandle, ref uint clientAddress, uint pingTimeout);
        /// <summary>
        /// Unlike ConnectLink, it takes no connect timeout and returns no client address; the int
        /// result is whatever the subclass's interop call returns.
        /// </summary>
        public abstract int CreateLink(XnpClientApi.XnpEventCallback eventCallback, XnpClientApi.XnpConnectCallback connectCallback, ref uint linkHandle, uint pingTimeout);
        public abstract int SwitchTo(uint linkHandle, uint connectTimeout, uint pingTimeout);
    }
}
