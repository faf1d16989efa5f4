/*
 * Four adapter classes keep correction-source settings (NTRIP, NTRIP with a VRS position, radio
 * base, radio rover) in step with an ICorrectionDataSourceProxy. Each property setter first stores
 * the value in the base settings object, then pushes it to a typed view of the proxy fetched
 * through a static accessor; UpdateFromProxy works the other way and fills the base values from
 * the proxy. The two NTRIP classes route their events through ListenerBridgeContainer objects
 * built on the sensor proxy. Every constructor stores the proxy object before anything else,
 * because the format list, the listener bridges and the first read from the proxy all depend on
 * it.
 */
using System;
using Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Rtk;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Gnss.Wrapper;
using Brimeto.Brasatec.Interfaces.Gnss.Rtk;
using Interfaces = Brimeto.Brasatec.Interfaces;
using SensorProxy = Brimeto.Brasatec.DriverProxy.Common.Bridge.ProxySensor;
using DataFormatMap = Brimeto.Brasatec.DriverCommon.MappingTable<App.Gnss.CorrectionFormatTable, Brimeto.Brasatec.Interfaces.Gnss.Rtk.CorrectionDataFormat, Brimeto.Brasatec.DriverProxy.Gnss.Wrapper.CorrectionDataFormatProxy>;

namespace App.Gnss
{
	internal partial class NtripCorrectionSettings : CorrectionDataSourceNTRIPSettings, IProxyObjectHolder<ICorrectionDataSourceProxy>
	{
        /// <summary>
        /// Handlers added to ConnectionStatusChanged are kept here, not in a local delegate; the
        /// container is given the proxy view's add and remove listener methods to call.
        /// </summary>
        private readonly ListenerBridgeContainer<Interfaces.Gnss.Rtk.NtripConnectionStatusChangedEventArgs, RtkConnectionStatusListener> connectionStatusListenerBridge;
        /// <summary>
        /// Unlike the connection-status bridge, this one calls the private callback methods below
        /// rather than the proxy methods directly.
        /// </summary>
        private readonly ListenerBridgeContainer<Interfaces.Gnss.Rtk.MountPointRequestedEventArgs, MountPointRequestListener> mountPointRequestedListenerBridge;

        /// <summary>
        /// Assigned once in the constructor through the private ProxyObject setter; every proxy
        /// view in this class is derived from it on each access.
        /// </summary>
        private ICorrectionDataSourceProxy proxyObject;

		/// <summary>
		/// The base constructor runs before the body, so the supported-format list is read from the
		/// advanced view of the constructor argument, not from the ProxyObject property.
		/// </summary>
		public NtripCorrectionSettings(SensorProxy proxySensor, ICorrectionDataSourceProxy proxyObject) : base(CorrectionFormatTable.EnumerateSupportedFormats(ICorrectionDataSourceProxy.getCorrectionDataSourceAdvanced(proxyObject)))
		{
			// This must come before the bridges are created: the method group
			// ProxyNtripSettings.addConnectionStateListener reads ProxyObject at that moment and
			// binds to the view instance returned then.
			ProxyObject = proxyObject;

            connectionStatusListenerBridge = new ListenerBridgeContainer<Interfaces.Gnss.Rtk.NtripConnectionStatusChangedEventArgs, RtkConnectionStatusListener>(proxySensor,
                ProxyNtripSettings.addConnectionStateListener,
                ProxyNtripSettings.removeConnectionStateListener);

            mountPointRequestedListenerBridge = new ListenerBridgeContainer<Interfaces.Gnss.Rtk.MountPointRequestedEventArgs, MountPointRequestListener>(proxySensor,
                SetMountPointRequestedCallback,
                RemoveMountPointRequestCallback);

            // This is called only after the proxy object and both bridges exist.
            UpdateFromProxy();
		}

		#region CorrectionDataSourceNTRIPSettings overrides

		/// <summary>
		/// Subscribing and unsubscribing are handed to the bridge container; this class holds no
		/// handler list of its own.
		/// </summary>
		public override event EventHandler<Interfaces.Gnss.Rtk.NtripConnectionStatusChangedEventArgs> ConnectionStatusChanged
		{
			add { connectionStatusListenerBridge.Add(value); }
			remove { connectionStatusListenerBridge.Remove(value); }
		}

        public override event EventHandler<Interfaces.Gnss.Rtk.MountPointRequestedEventArgs> MountPointRequested
        {
            add { mountPointRequestedListenerBridge.Add(value); }
            remove { mountPointRequestedListenerBridge.Remove(value); }
        }
        
		/// <summary>
		/// The enum value is converted with DataFormatMap.MapKeyToValue into the proxy's format
		/// type. For NTRIP it is written through the advanced view of the proxy, not the NTRIP
		/// settings view.
		/// </summary>
		public override CorrectionDataFormat DataFormat
		{
			get { return base.DataFormat; }
			set
			{
				base.DataFormat = value;
				ICorrectionDataSourceProxy.getCorrectionDataSourceAdvanced(ProxyObject).setDataFormat(DataFormatMap.Map.MapKeyToValue(value));
			}
		}

		/// <summary>
		/// A null value is stored as null in the base object, but the proxy receives string.Empty.
		/// For example, MountPoint = null keeps null locally and sends "". Password, ServerAddress
		/// and User follow the same pattern.
		/// </summary>
		public override string MountPoint
		{
			get { return base.MountPoint; }
			set
			{
				base.MountPoint = value;
				ProxyNtripSettings.setMountPoint(value == null ? string.Empty : value);
			}
		}

		public override string Password
		{
			get { return base.Password; }
			set
			{
				base.Password = value;
				ProxyNtripSettings.setPassword(value == null ? string.Empty : value);
			}
		}

		public override string ServerAddress
		{
			get { return base.ServerAddress; }
			set
			{
				base.ServerAddress = value;
				ProxyNtripSettings.setServerAddress(value == null ? string.Empty : value);
			}
		}

		/// <summary>
		/// The port is forwarded as given, with no range check in this class.
		/// </summary>
		public override int ServerPort
		{
			get { return base.ServerPort; }
			set
			{
				base.ServerPort = value;
				ProxyNtripSettings.setServerPort(value);
			}
		}

		public override string User
		{
			get { return base.User; }
			set
			{
				base.User = value;
				ProxyNtripSettings.setUser(value == null ? string.Empty : value);
			}
		}

		#endregion

		#region IProxyObjectHolder<...> Members

		/// <summary>
		/// This is resolved again from ProxyObject on every access, so it always reflects the
		/// current proxy object.
		/// </summary>
		private ICorrectionDataSourceNTRIPSettingsProxy ProxyNtripSettings
		{
			get { return ICorrectionDataSourceProxy.getCorrectionDataSourceNTRIPSettings(ProxyObject); }
		}


        /// <summary>
        /// This is the static form of the ProxyNtripSettings accessor; it takes the proxy
        /// explicitly, so no instance is needed.
        /// </summary>
        private static ICorrectionDataSourceNTRIPSettingsProxy GetProxyNtripSettingsOrNull(ICorrectionDataSourceProxy proxyObject)
        {
            return ICorrectionDataSourceProxy.getCorrectionDataSourceNTRIPSettings(proxyObject);
        }

		public ICorrectionDataSourceProxy ProxyObject
		{
			get { return proxyObject; }
			private set { proxyObject = value; }
		}

		#endregion

		#region private

        /// <summary>
        /// The callback is forwarded on every call, with no counting in this class.
        /// </summary>
        private void SetMountPointRequestedCallback(MountPointRequestListener callback)
        {
            ProxyNtripSettings.setMountPointRequestCallback(callback);
        }

        /// <summary>
        /// The argument is ignored, because the proxy's remove call takes no parameter and so
        /// cannot target one specific callback.
        /// </summary>
        private void RemoveMountPointRequestCallback(MountPointRequestListener callback)
        {
            ProxyNtripSettings.removeMountPointRequestCallback();
        }

		#endregion
	}

	/// <summary>
	/// This class mirrors NtripCorrectionSettings and adds the VRS coordinates. It also
	/// reference-counts the mount-point callback, so the proxy registration is made once and
	/// released only when the last handler is removed.
	/// </summary>
	internal class NtripVrsCorrectionSettings : CorrectionDataSourceNTRIPWithVRSPositionSettings, IProxyObjectHolder<ICorrectionDataSourceProxy>
	{
        private readonly ListenerBridgeContainer<Interfaces.Gnss.Rtk.NtripConnectionStatusChangedEventArgs, RtkConnectionStatusListener> connectionStatusListenerBridge;
        private readonly ListenerBridgeContainer<Interfaces.Gnss.Rtk.MountPointRequestedEventArgs, MountPointRequestListener> mountPointRequestedListenerBridge;

        /// <summary>
        /// This is the number of registrations through SetMountPointRequestedCallback minus
        /// removals. It never drops below zero.
        /// </summary>
        private int mountPointRequestedCallbackCount;
        private ICorrectionDataSourceProxy proxyObject;

        /// <summary>
        /// The same format list comes from the advanced view as in the plain NTRIP class; the
        /// second base argument is passed as null.
        /// </summary>
        public NtripVrsCorrectionSettings(SensorProxy proxySensor, ICorrectionDataSourceProxy proxyObject) : base(CorrectionFormatTable.EnumerateSupportedFormats(ICorrectionDataSourceProxy.getCorrectionDataSourceAdvanced(proxyObject)), null)
		{       
            ProxyObject = proxyObject;

            connectionStatusListenerBridge = new ListenerBridgeContainer<Interfaces.Gnss.Rtk.NtripConnectionStatusChangedEventArgs, RtkConnectionStatusListener>(proxySensor,
                ProxyNtripSettings.addConnectionStateListener,
                ProxyNtripSettings.removeConnectionStateListener);

            mountPointRequestedListenerBridge = new ListenerBridgeContainer<Interfaces.Gnss.Rtk.MountPointRequestedEventArgs, MountPointRequestListener>(proxySensor,
                SetMountPointRequestedCallback,
                RemoveMountPointRequestCallback);

            UpdateFromProxy();
		}

		#region CorrectionDataSourceNTRIPWithVRSPositionSettings overrides

		public override event EventHandler<Interfaces.Gnss.Rtk.NtripConnectionStatusChangedEventArgs> ConnectionStatusChanged
		{
			add { connectionStatusListenerBridge.Add(value); }
			remove { connectionStatusListenerBridge.Remove(value); }
		}

        public override event EventHandler<Interfaces.Gnss.Rtk.MountPointRequestedEventArgs> MountPointRequested
        {
            add { mountPointRequestedListenerBridge.Add(value); }
            remove { mountPointRequestedListenerBridge.Remove(value); }
        }
        
		/// <summary>
		/// The format is stored locally, mapped to the proxy type, and written through the advanced
		/// view, as in the plain NTRIP class.
		/// </summary>
		public override CorrectionDataFormat DataFormat
		{
			get { return base.DataFormat; }
			set
			{
				base.DataFormat = value;
				ICorrectionDataSourceProxy.getCorrectionDataSourceAdvanced(ProxyObject).setDataFormat(DataFormatMap.Map.MapKeyToValue(value));
			}
		}

		public override string MountPoint
		{
			get { return base.MountPoint; }
			set
			{
				base.MountPoint = value;
				ProxyNtripSettings.setMountPoint(value == null ? string.Empty : value);
			}
		}

		public override string Password
		{
			get { return base.Password; }
			set
			{
				base.Password = value;
				ProxyNtripSettings.setPassword(value == null ? string.Empty : value);
			}
		}

		public override string ServerAddress
		{
			get { return base.ServerAddress; }
			set
			{
				base.ServerAddress = value;
				ProxyNtripSettings.setServerAddress(value == null ? string.Empty : value);
			}
		}

		public override int ServerPort
		{
			get { return base.ServerPort; }
			set
			{
				base.ServerPort = value;
				ProxyNtripSettings.setServerPort(value);
			}
		}

		public override string User
		{
			get { return base.User; }
			set
			{
				base.User = value;
				ProxyNtripSettings.setUser(value == null ? string.Empty : value);
			}
		}

		public override Brimeto.Brasatec.Interfaces.Gnss.Coordinates Coordinates
		{
			get
			{
				return base.Coordinates;
			}
			// A new CoordinatesProxy is built from Latitude, Longitude and Height on each set and
			// then sent to the VRS view.
			set
			{
				base.Coordinates = value;
				ProxyNtripSettings.setCoordinates(new CoordinatesProxy(value.Latitude, value.Longitude, value.Height));
			}
		}

		#endregion

		#region IProxyObjectHolder<...> Members

		/// <summary>
		/// This typed view supplies the VRS-specific coordinate accessors as well as the usual
		/// NTRIP fields.
		/// </summary>
		private ICorrectionDataSourceNTRIPWithVRSPositionSettingsProxy ProxyNtripSettings
		{
			get { return ICorrectionDataSourceProxy.getCorrectionDataSourceNTRIPWithVRSPositionSettings(ProxyObject); }
		}

        private static ICorrectionDataSourceNTRIPWithVRSPositionSettingsProxy GetProxyNtripSettingsOrNull(ICorrectionDataSourceProxy proxyObject)
        {
            return ICorrectionDataSourceProxy.getCorrectionDataSourceNTRIPWithVRSPositionSettings(proxyObject);
        }

		public ICorrectionDataSourceProxy ProxyObject
		{
			get { return proxyObject; }
			private set { proxyObject = value; }
		}

        /// <summary>
        /// Values are written to the base members, not to this class's overrides. This way reading
        /// from the proxy does not immediately send the same values back to it.
        /// </summary>
        public void UpdateFromProxy()
        {
            CoordinatesProxy coordinatesProxy = ProxyNtripSettings.getCoordinates();

            base.Coordinates = new Interfaces.Gnss.Coordinates(coordinatesProxy.getLongitude(), coordinatesProxy.getLatitude(), coordinatesProxy.getHeight());
            // The format is read from the advanced view and converted back with MapValueToKey, the
            // reverse of the setter's mapping.
            base.DataFormat = DataFormatMap.Map.MapValueToKey(ICorrectionDataSourceProxy.getCorrectionDataSourceAdvanced(ProxyObject).getDataFormat());
            base.MountPoint = ProxyNtripSettings.getMountPoint();
            base.Password = ProxyNtripSettings.getPassword();
            base.ServerAddress = ProxyNtripSettings.getServerAddress();
            base.ServerPort = ProxyNtripSettings.getServerPort();
            base.User = ProxyNtripSettings.getUser();
        }        
		#endregion

		#region private

        /// <summary>
        /// Only the first handler reaches the proxy. Example: adding A (count 0→1) registers A;
        /// adding B (1→2) makes no proxy call, so the proxy keeps holding A's callback.
        /// </summary>
        private void SetMountPointRequestedCallback(MountPointRequestListener callback)
        {
            if(mountPointRequestedCallbackCount == 0)
            {
                ProxyNtripSettings.setMountPointRequestCallback(callback);
            }
            ++mountPointRequestedCallbackCount;
        }

        /// <summary>
        /// Continuing the example: removing A (2→1) does nothing, and removing B (1→0) clears the
        /// proxy callback. A removal at count 0 leaves the count at 0 and still calls
        /// removeMountPointRequestCallback.
        /// </summary>
        private void RemoveMountPointRequestCallback(MountPointRequestListener callback)
        {
            if(mountPointRequestedCallbackCount > 0)
            {
                --mountPointRequestedCallbackCount;
            }

            if(mountPointRequestedCallbackCount == 0)
            {
                ProxyNtripSettings.removeMountPointRequestCallback();
            }
        }

		#endregion
    }
    /// <summary>
    /// This class has no events and no sensor argument. It splits its fields over two proxy views:
    /// the general base-settings view for code, name, coordinates and station index, and the
    /// radio-base view for the data format.
    /// </summary>
    internal class RadioBaseCorrectionSettings : CorrectionDataSourceRadioBaseSettings, IProxyObjectHolder<ICorrectionDataSourceProxy>
	{
        private ICorrectionDataSourceProxy proxyObject;
		
		public RadioBaseCorrectionSettings(ICorrectionDataSourceProxy proxyObject) : base(CorrectionFormatTable.EnumerateSupportedFormats(ICorrectionDataSourceProxy.getCorrectionDataSourceAdvanced(proxyObject)))
		{
			ProxyObject = proxyObject;

            UpdateFromProxy();
		}

		#region CorrectionDataSourceRadioBaseSettings overrides

		public override string Code
		{
			get { return base.Code; }
			set
			{
                base.Code = value;
                // A null code is sent to the proxy as string.Empty, while the base object keeps
                // null.
                ProxyBaseSettings.setCode(value == null ? string.Empty : value);
            }
		}

		public override string Name
		{
			get { return base.Name; }
			set
			{
                base.Name = value;
                // Unlike Code, the name is passed to the proxy unchanged, null included.
                ProxyBaseSettings.setName(value);
            }
		}

		public override Brimeto.Brasatec.Interfaces.Gnss.Coordinates Coordinates
		{
			get
			{
				return base.Coordinates;
			}
			set
			{
				base.Coordinates = value;
				ProxyBaseSettings.setCoordinates(new CoordinatesProxy(value.Latitude, value.Longitude, value.Height));
			}
		}

		public override short StationIndex
		{
			get { return base.StationIndex; }
			set {
                base.StationIndex = value;
                ProxyBaseSettings.setStationIndex(value);
            }
		}
		/// <summary>
		/// The supported formats come from the advanced view, but the chosen format is written
		/// through the radio-base view.
		/// </summary>
		public override CorrectionDataFormat DataFormat
		{
			get { return base.DataFormat; }
			set
			{
				base.DataFormat = value;
				ProxyRadioBaseSettings.setDataFormat(DataFormatMap.Map.MapKeyToValue(value));
			}
		}

		#endregion

		#region IProxyObjectHolder<...> Members

		private ICorrectionDataSourceRadioBaseSettingsProxy ProxyRadioBaseSettings
		{
			get { return ICorrectionDataSourceProxy.getCorrectionDataSourceRadioBaseSettings(ProxyObject); }
		}

        private static ICorrectionDataSourceRadioBaseSettingsProxy GetProxyRadioBaseSettingsOrNull(ICorrectionDataSourceProxy proxyObject)
        {
            return ICorrectionDataSourceProxy.getCorrectionDataSourceRadioBaseSettings(proxyObject);
        }
            
        /// <summary>
        /// This is resolved from ProxyObject on every access, like ProxyRadioBaseSettings above.
        /// </summary>
        private ICorrectionDataSourceBaseSettingsProxy ProxyBaseSettings
		{
			get { return ICorrectionDataSourceProxy.getCorrectionDataSourceBaseSettings(ProxyObject); }
        }

        public ICorrectionDataSourceProxy ProxyObject
		{
			get { return proxyObject; }
			private set { proxyObject = value; }
        }

        /// <summary>
        /// This reads from both views and assigns the base members directly, so the setters' proxy
        /// writes are not triggered.
        /// </summary>
        public void UpdateFromProxy()
        {
            base.Code = ProxyBaseSettings.getCode();
            CoordinatesProxy coordinatesProxy = ProxyBaseSettings.getCoordinates();

            base.Coordinates = new Brimeto.Brasatec.Interfaces.Gnss.Coordinates(coordinatesProxy.getLongitude(), coordinatesProxy.getLatitude(), coordinatesProxy.getHeight());
            base.DataFormat = DataFormatMap.Map.MapValueToKey(ProxyRadioBaseSettings.getDataFormat());
            base.Name = ProxyBaseSettings.getName();
            base.StationIndex = ProxyBaseSettings.getStationIndex();
        }

		#endregion
	}

	/// <summary>
	/// This class synchronizes only the base station index and the data format, both through the
	/// radio-rover view of the proxy.
	/// </summary>
	internal class RadioRoverCorrectionSettings : CorrectionDataSourceRadioRoverSettings, IProxyObjectHolder<ICorrectionDataSourceProxy>
	{
        private ICorrectionDataSourceProxy proxyObject;

		#region CorrectionDataSourceRadioRoverSettings overrides

		/// <summary>
		/// As in the other classes, the format list is taken from the constructor argument before
		/// ProxyObject is assigned.
		/// </summary>
		public RadioRoverCorrectionSettings(ICorrectionDataSourceProxy proxyObject) : base(CorrectionFormatTable.EnumerateSupportedFormats(ICorrectionDataSourceProxy.getCorrectionDataSourceAdvanced(proxyObject)))
		{
			ProxyObject = proxyObject;
			
			UpdateFromProxy();
		}

		public override short BaseStationIndex
		{
			get { return base.BaseStationIndex; }
			set {
				base.BaseStationIndex = value;
				ProxyRadioRoverSettings.setBaseStationIndex(value);
			}
        }

		public override CorrectionDataFormat DataFormat
		{
			get { return base.DataFormat; }
			set
			{
				base.DataFormat = value;
				ProxyRadioRoverSettings.setDataFormat(DataFormatMap.Map.MapKeyToValue(value));
			}
		}

		#endregion

		#region IProxyObjectHolder<...> Members

		private ICorrectionDataSourceRadioRoverSettingsProxy ProxyRadioRoverSettings
		{
			get { return ICorrectionDataSourceProxy.getCorrectionDataSourceRadioRoverSettings(ProxyObject); }
		}

        private static ICorrectionDataSourceRadioRoverSettingsProxy GetProxyRadioRoverSettingsOrNull(ICorrectionDataSourceProxy proxyObject)
        {
            return ICorrectionDataSourceProxy.getCorrectionDataSourceRadioRoverSettings(proxyObject);
        }

        public ICorrectionDataSourceProxy ProxyObject
		{
			get { return proxyObject; }
			private set { proxyObject = value; }
        }

        /// <summary>
        /// Both values come from the radio-rover view; the format is converted back with
        /// MapValueToKey.
        /// </summary>
        public void UpdateFromProxy()
        {
            base.BaseStationIndex = ProxyRadioRoverSettings.getBaseStationIndex();
            base.DataFormat = DataFormatMap.Map.MapValueToKey(ProxyRadioRoverSettings.getDataFormat());
        }

		#endregion
	}
}
