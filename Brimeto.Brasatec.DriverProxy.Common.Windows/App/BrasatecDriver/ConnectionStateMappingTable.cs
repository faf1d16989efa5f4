/*
 * Translates connection states in both directions between the library's ConnectionState and the
 * proxy's ConnectionStateProxy, using a table that Fill loads with five one-to-one pairs. Lookups
 * from the proxy side first fold CS_CONNECTIONLOST into CS_LINKDOWN, because that proxy value has
 * no pair of its own.
 */
namespace App.BrasatecDriver
{
    using Brimeto.Brasatec.Connection;
    using Brimeto.Brasatec.DriverCommon;
    using Brimeto.Brasatec.DriverProxy.Common.Wrapper;

    internal class ConnectionStateMappingTable : MappingTable<ConnectionStateMappingTable, ConnectionState, ConnectionStateProxy>
    {
        protected override void Fill()
        {
            Add(ConnectionState.Connected, ConnectionStateProxy.CS_CONNECTED);
            Add(ConnectionState.Connecting, ConnectionStateProxy.CS_CONNECTING);
            Add(ConnectionState.Disconnected, ConnectionStateProxy.CS_DISCONNECTED);
            Add(ConnectionState.LinkDown, ConnectionStateProxy.CS_LINKDOWN);
            Add(ConnectionState.Disconnecting, ConnectionStateProxy.CS_DISCONNECTING);
        }

        /// <summary>
        ///     This function maps the driver proxy value into the brasatec library value
        /// </summary>
        public ConnectionState ToConnectionState(ConnectionStateProxy value)
        {
            // CS_CONNECTIONLOST has no entry in the table, so it is turned into CS_LINKDOWN before
            // the lookup; for example, CS_CONNECTIONLOST yields ConnectionState.LinkDown.
            if (ConnectionStateProxy.CS_CONNECTIONLOST == value)
            {
                value = ConnectionStateProxy.CS_LINKDOWN;
            }

            return MapValueToKey(value);
        }
    }
}
