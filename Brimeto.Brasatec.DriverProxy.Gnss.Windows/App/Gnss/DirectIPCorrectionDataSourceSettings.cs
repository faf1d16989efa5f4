/*
 * Mirrors the settings of a direct IP base correction data source that live behind a driver proxy.
 * The constructor gives the base class the formats the proxy supports, stores the proxy, and loads
 * data format, code, name, coordinates, station index, port and address through UpdateFromProxy.
 * Each overridden setter updates the local value first and then writes it to one of three proxy
 * sub-interfaces. The advanced interface takes the data format, the base settings take code, name,
 * coordinates and station index, and the direct IP settings take server address and port.
 * Sub-interfaces are requested from the proxy each time they are used.
 */
namespace App.Gnss
{
    using Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Rtk;
    using Brimeto.Brasatec.DriverProxy.Common.Bridge;
    using Brimeto.Brasatec.DriverProxy.Gnss.Wrapper;
    using Brimeto.Brasatec.Interfaces.Gnss;
    using Brimeto.Brasatec.Interfaces.Gnss.Rtk;

    class DirectIPCorrectionDataSourceSettings : CorrectionDataSourceDirectIPBaseSettings, IProxyObjectHolder<ICorrectionDataSourceProxy>
    {
        private ICorrectionDataSourceProxy proxyObject;

        /// <summary>
        /// The format list is read through the constructor parameter, because the base constructor
        /// runs before ProxyObject is assigned.
        /// </summary>
        public DirectIPCorrectionDataSourceSettings(ICorrectionDataSourceProxy proxyObject) :
            base( CorrectionFormatTable.EnumerateSupportedFormats( ICorrectionDataSourceProxy.getCorrectionDataSourceAdvanced(proxyObject)))
        {
            // This must come before UpdateFromProxy, whose accessors read the proxy object.
            this.ProxyObject = proxyObject;
            this.UpdateFromProxy();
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
                // Here the data format is stored on the advanced interface, the same one that
                // supplies the supported formats, rather than on a transport-specific settings
                // interface.
                ICorrectionDataSourceProxy.getCorrectionDataSourceAdvanced(this.ProxyObject).setDataFormat ( CorrectionFormatTable.Map.MapKeyToValue(value) );
            }
        }

        public override string ServerAddress
        {
            get
            {
                return base.ServerAddress;
            }
            set
            {
                base.ServerAddress = value;
                // A null address reaches the proxy as an empty string; the local value keeps the
                // null.
                this.DirectIPBaseSettings.setServerAddress( value == null ? string.Empty : value );
            }
        }

        public override int ServerPort
        {
            get
            {
                return base.ServerPort;
            }
            set
            {
                base.ServerPort = value;
                // The port is forwarded as is; this class applies no range check to it.
                this.DirectIPBaseSettings.setServerPort( value );
            }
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
                // A null code is sent to the proxy as an empty string, while the local value stays
                // null.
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

        /// <summary>
        /// Reads the backing field directly, which is the same object ProxyObject returns.
        /// </summary>
        private ICorrectionDataSourceBaseSettingsProxy BaseSettingsProxy 
        {
            get
            {
                return ICorrectionDataSourceProxy.getCorrectionDataSourceBaseSettings( this.proxyObject);
            }
        }
        
        private ICorrectionDataSourceDirectIPBaseSettingsProxy DirectIPBaseSettings 
        {
            get
            {
                return ICorrectionDataSourceProxy.getCorrectionDataSourceDirectIPBaseSettings( this.proxyObject );
            }
        }
 
        private static ICorrectionDataSourceDirectIPBaseSettingsProxy getCorrectionDataSourceDirectIPBaseSettings( ICorrectionDataSourceProxy proxyObject )
        {
            return ICorrectionDataSourceProxy.getCorrectionDataSourceDirectIPBaseSettings(proxyObject);
        }
        
        /// <summary>
        /// The setter is public, so callers can point the instance at another proxy. The
        /// sub-interface accessors pick up the change on their next use, but the local values stay
        /// as they were until UpdateFromProxy runs.
        /// </summary>
        public ICorrectionDataSourceProxy ProxyObject
        {
            get
            {
                return this.proxyObject;
            }
            set
            {
                this.proxyObject = value;
            }
        }

        /// <summary>
        /// Assigns through base so that reloading does not resend each value to the proxy through
        /// the overridden setters.
        /// </summary>
        public void UpdateFromProxy()
        {
            base.DataFormat = CorrectionFormatTable.Map.MapValueToKey( ICorrectionDataSourceProxy.getCorrectionDataSourceAdvanced(this.ProxyObject).getDataFormat());
            base.Code = this.BaseSettingsProxy.getCode();
            base.Name = this.BaseSettingsProxy.getName();
            CoordinatesProxy coordinates = this.BaseSettingsProxy.getCoordinates();
            base.Coordinates = new Coordinates ( coordinates.getLongitude(), coordinates.getLatitude(), coordinates.getHeight());
            base.StationIndex = this.BaseSettingsProxy.getStationIndex();
            base.ServerPort = this.DirectIPBaseSettings.getServerPort();
            base.ServerAddress = this.DirectIPBaseSettings.getServerAddress();
        }
    }
}
