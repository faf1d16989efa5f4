/*
 * Represents a connected instrument by forwarding each query and command to the Connection it was
 * given, such as sensor identity, capabilities, root causes, power and WLAN settings. The
 * constructor subscribes to the connection's battery event. Each update is stored in
 * LastBatteryStatus and passed on to this object's own subscribers, and Dispose removes that
 * subscription again.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Brimeto.Core.Battery;
using Brimeto.Core.CommonTypes;
using Brimeto.Core.CoreCommon;
using Brimeto.Brasatec.Connection;
using Brimeto.Types;

namespace Brimeto.Brasatec.Driver.XNPCommon
{
    abstract class WelvotroInstrument:IDisposable
    {

        #region private members

        private EventHandler<BatteryStatusUpdateEventArgs> _batteryStatusChanged;
        protected readonly Connection Connection;
        #endregion

        #region ctor
        /// <summary>
        /// Until Dispose runs, the connection holds a reference to this instance through the event
        /// handler.
        /// </summary>
        protected WelvotroInstrument(Connection connection)
        {
            Connection = connection;
            Connection.BatteryUpdated += ConnectionOnBatteryUpdated;
        }
        #endregion
        #region Battery Handler

        /// <summary>
        /// Subscribers are combined without a lock. The current delegate is read and the combined
        /// one is built, and CompareExchange stores it only if the field still holds what was read.
        /// If another thread changed the field in the meantime, the loop retries from the new
        /// value, so concurrent adds or removes are not lost.
        /// </summary>
        public event EventHandler<BatteryStatusUpdateEventArgs> BatteryUpdated
        {
            add
            {
                EventHandler<BatteryStatusUpdateEventArgs> newHandler;
                EventHandler<BatteryStatusUpdateEventArgs> currentHandler;
                EventHandler<BatteryStatusUpdateEventArgs> initialHandler = _batteryStatusChanged;
                do
                {
                    currentHandler = initialHandler;
                    newHandler = (EventHandler<BatteryStatusUpdateEventArgs>)Delegate.Combine(currentHandler, value);
                    initialHandler = System.Threading.Interlocked.CompareExchange(ref _batteryStatusChanged, newHandler, currentHandler);
                } while (initialHandler != currentHandler);
            }

            remove
            {
                EventHandler<BatteryStatusUpdateEventArgs> newHandler;
                EventHandler<BatteryStatusUpdateEventArgs> currentHandler;
                EventHandler<BatteryStatusUpdateEventArgs> initialHandler = _batteryStatusChanged;
                do
                {
                    currentHandler = initialHandler;
                    newHandler = (EventHandler<BatteryStatusUpdateEventArgs>)Delegate.Remove(currentHandler, value);
                    initialHandler = System.Threading.Interlocked.CompareExchange(ref _batteryStatusChanged, newHandler, currentHandler);
                } while (initialHandler != currentHandler);
            }
        }

        private void ConnectionOnBatteryUpdated(object sender, BatteryStatusUpdateEventArgs eventArgs)
        {
            // Stored before subscribers run, so a handler that reads LastBatteryStatus already
            // sees the new value.
            LastBatteryStatus = eventArgs.Status;
            if (_batteryStatusChanged != null)
            {
                _batteryStatusChanged(sender, eventArgs);
            }
        }

        /// <summary>
        /// Holds the default value until the first battery update arrives.
        /// </summary>
        public BatteryStatus LastBatteryStatus;
        #endregion

        #region Protected Methods
        protected internal bool Supports(CapabilityId capability)
        {
            return Connection.Supports(capability);
        }
        #endregion

        #region Public API
        public string GetFirmware()
        {
            return Connection.SensorDataFirmware;
        }

        public string GetInstrumentName()
        {
            return Connection.SensorDataName;
        }

        public string GetModel()
        {
            return Connection.SensorDataModel;
        }

        public string GetSerialNumber()
        {
            return Connection.SensorDataSerial;
        }

        public CapabilityV2[] GetBrokenCapabilities()
        {
            return Connection.BrokenCapabilities;
        }

        public List<string> GetRootCause()
        {
            // Builds a new list so callers can change it without touching the connection's root
            // causes.
            return Connection.RootCauses.Select(cause => cause).ToList();
        }

        public void UpdatePower()
        {
            Connection.UpdatePower();
        }
        #endregion

        #region WLAN
        public void GetNetworkInfo(out string ssid, out string key)
        {
            // The key stays null unless the network reports a DefaultWlanKey, in which case its
            // hex nibble value is returned.
            key = null;
            var response = Connection.GetNetworkInfo();
            if (response.Wlankey is Brimeto.Core.WirelessNetworking.DefaultWlanKey)
            {
                var wlanKey = response.Wlankey as Brimeto.Core.WirelessNetworking.DefaultWlanKey;
                key = wlanKey.HexNibbleValue.Value;
            }
            ssid = (string) response.Ssid;
        }

        public Brimeto.Core.WirelessNetworking.GetChannelRange_Response GetChannelRange()
        {
            return Connection.GetChannelRange();
        }

        public void SetChannelRange(int serverChannel, Brimeto.Core.WirelessNetworking.RadioFrequency freq, IEnumerable<int> channels)
        {
            Connection.SetChannelRange(serverChannel, freq, channels);
        }
        #endregion

        #region IDisposable
        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        /// <summary>
        /// Only detaches the battery handler; the connection itself is not disposed here. Calling
        /// it again is harmless because removing a handler that is no longer attached does nothing.
        /// </summary>
        protected virtual void Dispose(bool disposing)
        {
            Connection.BatteryUpdated -= ConnectionOnBatteryUpdated;
        }
        #endregion

    }
}
