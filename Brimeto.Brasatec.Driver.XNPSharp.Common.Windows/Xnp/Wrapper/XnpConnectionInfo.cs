namespace Brimeto.Xnp.Wrapper
{
    /// <summary>
    /// Pairs a link connection state with a human-readable message describing it.
    /// </summary>
    internal class XnpConnectionInfo
    {
        private XnpConnectionState connectionState;
        private string message;
        /// <summary>
        /// Default constructor
        /// </summary>
        public XnpConnectionInfo()
        {
            // The default constructor uses NotDefined and an empty message, so Message is never
            // null here.
            ConnectionState = XnpConnectionState.NotDefined;
            Message = "";
        }
        /// <summary>
        /// Sets the connections state
        /// </summary>
        /// <param name="state">The connection state</param>
        public XnpConnectionInfo(XnpConnectionState state)
        {
            // Message is not set here, so it stays null, unlike with the default constructor.
            ConnectionState = state ;
        }
        /// <summary>
        /// Sets the connection state and the connection state message
        /// </summary>
        /// <param name="state">the new state</param>
        /// <param name="message">corresponding message</param>
        public XnpConnectionInfo(XnpConnectionState state, string message)
        {
            ConnectionState = state;
            Message = message;
        }
        /// <summary>
        /// get and sets the connection state
        /// </summary>
        public XnpConnectionState ConnectionState
        {
            get { return connectionState; }
            set { connectionState = value; }
        }
        /// <summary>
        /// Get and sets the connection state message
        /// </summary>
        public string Message
        {
            get { return message; }
            set { message = value; }
        }
    }
}
