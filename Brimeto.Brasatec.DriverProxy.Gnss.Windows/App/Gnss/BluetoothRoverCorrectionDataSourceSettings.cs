/*
 * Keeps the settings of a Bluetooth rover correction data source in step with a driver proxy.
 * Construction gives the base class the supported formats, a device-list loader bound to the
 * proxy, and a reconnect action. It then stores the proxy and pulls the base station index, data
 * format and Bluetooth address with UpdateFromProxy. Overridden setters store each value locally
 * and then forward it to the rover settings sub-interface, which is fetched from the proxy on each
 * access.
 */
namespace App.Gnss
{
    using System.Collections.Generic;
    using Brimeto.Brasatec.DriverCommon;
    using Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Rtk;
    using Brimeto.Brasatec.DriverProxy.Common.Bridge;
    using Brimeto.Brasatec.DriverProxy.Gnss.Wrapper;
    using Brimeto.Brasatec.Interfaces.Gnss.Rtk;

    class BluetoothRoverCorrectionDataSourceSettings : CorrectionDataSourceBluetoothRoverSettings, IProxyObjectHolder<ICorrectionDataSourceProxy>
    {
        private ICorrectionDataSourceProxy proxyObject;

        /// <summary>
        /// The loader object captures the proxy, so its LoadDevices method can be handed to the
        /// base constructor, which runs before this.proxyObject is assigned.
        /// </summary>
        public BluetoothRoverCorrectionDataSourceSettings(ICorrectionDataSourceProxy proxyObject, System.Action reconnect)
            : base(CorrectionFormatTable.EnumerateSupportedFormats(ICorrectionDataSourceProxy.getCorrectionDataSourceAdvanced(proxyObject)),
                   new DeviceListLoader { sourceProxy = proxyObject }.LoadDevices, reconnect)
        {
            // Assigned to the field before UpdateFromProxy, because that method reaches the proxy
            // through ProxyObject.
            this.proxyObject = proxyObject;
            UpdateFromProxy();
        }

        public override short BaseStationIndex
        {
            get
            {
                return base.BaseStationIndex;
            }
            set
            {
                base.BaseStationIndex = value;
                this.BluetoothRoverSettings.setBaseStationIndex( value );
            }
        }
        
        public override CorrectionDataFormat DataFormat
        {
            get
            {
                return base.DataFormat;
            }
            set
            {
                base.DataFormat = value;
                // MapKeyToValue converts the enum to the proxy value; UpdateFromProxy reverses
                // this with MapValueToKey.
                this.BluetoothRoverSettings.setDataFormat ( CorrectionFormatTable.Map.MapKeyToValue(value) );
            }
        }

        public override string BluetoothAddress
        {
            get
            {
                return base.BluetoothAddress;
            }
            set
            {
                base.BluetoothAddress = value;
                // The address is forwarded as given, with no null substitution, unlike the string
                // setters in the base and direct IP settings.
                this.BluetoothRoverSettings.setBluetoothAddress( value );
            }
        }

        private ICorrectionDataSourceBluetoothRoverSettingsProxy BluetoothRoverSettings
        {
            get
            {
                return ICorrectionDataSourceProxy.getCorrectionDataSourceBluetoothRoverSettings( this.ProxyObject );
            }
        }
 
        private static ICorrectionDataSourceBluetoothRoverSettingsProxy getCorrectionDataSourceBluetoothRoverSettings( ICorrectionDataSourceProxy proxyObject )
        {
            return ICorrectionDataSourceProxy.getCorrectionDataSourceBluetoothRoverSettings(proxyObject);
        }

        public ICorrectionDataSourceProxy ProxyObject
        {
            get
            {
                return this.proxyObject;
            }
            private set
            {
                this.proxyObject = value;
            }
        }

        /// <summary>
        /// Holds the proxy in a field set by an object initializer, so a loading delegate can exist
        /// before the outer instance has its own proxy field.
        /// </summary>
        private sealed class DeviceListLoader
        {
            public ICorrectionDataSourceProxy sourceProxy;

            /// <summary>
            /// Each call asks the proxy to load the devices afresh and copies each entry's address
            /// and name into a new BluetoothDevice; an empty proxy list yields an empty container.
            /// </summary>
            internal BluetoothDeviceListContainer LoadDevices()
            {
                BluetoothDeviceVector vector = ICorrectionDataSourceProxy.getCorrectionDataSourceBluetoothRoverSettings(this.sourceProxy).loadBluetoothDevices().getList();
                List<IBluetoothDevice> devices = new List<IBluetoothDevice>();
                foreach (BluetoothDeviceProxy deviceProxy in vector)
                {
                    devices.Add ( new BluetoothDevice( deviceProxy.getAddress(), deviceProxy.getName() ));
                }
                return new BluetoothDeviceListContainer( devices );
            }
        }
    /// <summary>
    /// Writes through base so that loading values does not run the overridden setters and echo each
    /// value back to the proxy.
    /// </summary>
    public void UpdateFromProxy()
        {
            base.BaseStationIndex = this.BluetoothRoverSettings.getBaseStationIndex();
            base.DataFormat = CorrectionFormatTable.Map.MapValueToKey(this.BluetoothRoverSettings.getDataFormat());
            base.BluetoothAddress = this.BluetoothRoverSettings.getBluetoothAddress();
        }
    }
}
