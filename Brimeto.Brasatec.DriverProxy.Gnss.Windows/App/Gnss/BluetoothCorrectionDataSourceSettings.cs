/*
 * Mirrors the settings of a Bluetooth base correction data source that live behind a driver proxy.
 * The constructor builds the base class with the formats the proxy reports, stores the proxy, then
 * copies the proxy's current values in with UpdateFromProxy. Each overridden setter updates the
 * local value first and then pushes it to the matching proxy sub-interface, which is fetched from
 * the proxy object again on every access. The data format is translated between the two sides
 * through CorrectionFormatTable.Map.
 */
namespace App.Gnss
{
    using Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Rtk;
    using Brimeto.Brasatec.DriverProxy.Common.Bridge;
    using Brimeto.Brasatec.DriverProxy.Gnss.Wrapper;
    using Brimeto.Brasatec.Interfaces.Gnss;
    using Brimeto.Brasatec.Interfaces.Gnss.Rtk;

    class BluetoothCorrectionDataSourceSettings : CorrectionDataSourceBluetoothBaseSettings, IProxyObjectHolder<ICorrectionDataSourceProxy>
    {
        private ICorrectionDataSourceProxy proxyObject;

        /// <summary>
        /// The base constructor argument is evaluated before the body runs, so the supported
        /// formats are read through the parameter; ProxyObject is still null at that point.
        /// </summary>
        public BluetoothCorrectionDataSourceSettings(ICorrectionDataSourceProxy proxyObject) :
            base( CorrectionFormatTable.EnumerateSupportedFormats( ICorrectionDataSourceProxy.getCorrectionDataSourceAdvanced(proxyObject)))
        {
            // ProxyObject has to be set before UpdateFromProxy, because every proxy accessor below
            // reads it.
            this.ProxyObject = proxyObject;
            this.UpdateFromProxy();
        }
        
        public override string Code 
        {
            get 
            {
                return base.Code;
            }
            set
            { 
                base.Code = value;
                // A null code is sent to the proxy as an empty string, while the local value keeps
                // the null.
                this.BaseSettingsProxy.setCode(value == null ? string.Empty : value );
            }
        }
        
        public override string Name 
        {
            get
            {
                return base.Name;
            }
            set
            {
                base.Name = value;
                this.BaseSettingsProxy.setName(value);
            }
        }

        /// <summary>
        /// Requested from the proxy object on each use rather than cached, so it always follows the
        /// current ProxyObject.
        /// </summary>
        private ICorrectionDataSourceBluetoothBaseSettingsProxy BluetoothBaseSettingsProxy 
        {
            get
            {
                return ICorrectionDataSourceProxy.getCorrectionDataSourceBluetoothBaseSettings( this.ProxyObject );
            }
        }
 
        private static ICorrectionDataSourceBluetoothBaseSettingsProxy getCorrectionDataSourceBluetoothBaseSettings( ICorrectionDataSourceProxy proxyObject )
        {
            return ICorrectionDataSourceProxy.getCorrectionDataSourceBluetoothBaseSettings(proxyObject);
        }
        
        public override Coordinates Coordinates
        {
            get
            {
                return base.Coordinates;
            }
            set
            {
                base.Coordinates = value;
                CoordinatesProxy coordinates = new CoordinatesProxy( value.Latitude, value.Longitude, value.Height);
                this.BaseSettingsProxy.setCoordinates ( coordinates);
            }
        }

        public override short StationIndex
        {
            get
            {
                return base.StationIndex;
            }
            set
            {
                base.StationIndex = value;
                this.BaseSettingsProxy.setStationIndex ( value );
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
                // MapKeyToValue turns the enum into its proxy counterpart before sending;
                // UpdateFromProxy converts back with MapValueToKey.
                this.BluetoothBaseSettingsProxy.setDataFormat ( CorrectionFormatTable.Map.MapKeyToValue( value) );
            }
        }

        /// <summary>
        /// Serves code, name, coordinates and station index; like the Bluetooth accessor, it is
        /// requested from the proxy on each use.
        /// </summary>
        private ICorrectionDataSourceBaseSettingsProxy BaseSettingsProxy 
        {
            get
            {
                return ICorrectionDataSourceProxy.getCorrectionDataSourceBaseSettings( this.ProxyObject );
            }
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
        /// Assigns through base instead of the overridden properties, so a refresh only updates the
        /// local copies and does not send each value straight back to the proxy.
        /// </summary>
        public void UpdateFromProxy()
        {
            base.Code = this.BaseSettingsProxy.getCode();
            base.Name = this.BaseSettingsProxy.getName();
            CoordinatesProxy coordinates = this.BaseSettingsProxy.getCoordinates();
            base.Coordinates = new Coordinates( coordinates.getLongitude(), coordinates.getLatitude(), coordinates.getHeight() );
            base.StationIndex = this.BaseSettingsProxy.getStationIndex();
            // The data format comes from the Bluetooth-specific sub-interface, not from the
            // general base settings used above.
            base.DataFormat = CorrectionFormatTable.Map.MapValueToKey( this.BluetoothBaseSettingsProxy.getDataFormat());
        }
    }
}
