/*
 * Rover-side Bluetooth correction settings that do no device work themselves: listing devices and
 * reconnecting are both done by delegates supplied at construction. Each operation can be run
 * directly or through a Begin/End pair that hands the same delegate to AsyncHelper, so each End
 * call must receive the IAsyncResult returned by its matching Begin. BluetoothAddress and
 * BaseStationIndex hold the chosen device and base station.
 */
using System;
using System.Collections.Generic;
using Brimeto.Brasatec.Interfaces.Gnss.Rtk;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Rtk
{
    public class CorrectionDataSourceBluetoothRoverSettings : CorrectionDataSourceBluetoothSettings, ICorrectionDataSourceBluetoothRoverSettings
    {
        private readonly Func<BluetoothDeviceListContainer> _loadBluetoothDevicesFunc;
        private readonly Action _reconnectAction;

        /// <summary>
        /// Neither delegate is checked here; a null one fails with a NullReferenceException only
        /// when its operation is invoked.
        /// </summary>
        public CorrectionDataSourceBluetoothRoverSettings(IEnumerable<CorrectionDataFormat> correctionDataFormats, Func<BluetoothDeviceListContainer> loadBluetoothDevicesDelegate, Action reconnectDelegate)
                : base(correctionDataFormats)
        {
            _loadBluetoothDevicesFunc = loadBluetoothDevicesDelegate;
            _reconnectAction = reconnectDelegate;
        }

        public BluetoothDeviceListContainer LoadBluetoothDevices()
        {
            return _loadBluetoothDevicesFunc();
        }

        /// <summary>
        /// Runs the same list-loading delegate as LoadBluetoothDevices, but through AsyncHelper;
        /// the list is collected afterwards with EndLoadBluetoothDevices.
        /// </summary>
        public virtual IAsyncResult BeginLoadBluetoothDevices(AsyncCallback callback, object state)
        {
            return AsyncHelper.BeginMethod(_loadBluetoothDevicesFunc, callback, state);
        }
        public virtual IAsyncResult BeginLoadBluetoothDevices(AsyncCallback callback)
        {
            return this.BeginLoadBluetoothDevices(callback, null);
        }

        public BluetoothDeviceListContainer EndLoadBluetoothDevices(IAsyncResult asyncResult)
        {
            return AsyncHelper.EndMethod<BluetoothDeviceListContainer>(asyncResult);
        }

        public void ReconnectBluetoothDevice()
        {
            _reconnectAction();
        }

        public virtual IAsyncResult BeginReconnectBluetoothDevice(AsyncCallback callback, object state)
        {
            return AsyncHelper.BeginMethod(_reconnectAction, callback, state);
        }
        public virtual IAsyncResult BeginReconnectBluetoothDevice(AsyncCallback callback)
        {
            // Behaves like the two-argument overload with a null state, but calls AsyncHelper
            // directly instead of forwarding to it.
            return AsyncHelper.BeginMethod(_reconnectAction, callback, null);
        }

        public void EndReconnectBluetoothDevice(IAsyncResult asyncResult)
        {
            AsyncHelper.EndMethod(asyncResult);
        }

        public virtual string BluetoothAddress { get; set; }

        public virtual short BaseStationIndex { get; set; }

        #region ICorrectionDataSource Members

        public override CorrectionDataSourceType Type
        {
            get
            {
                return CorrectionDataSourceType.InternetBluetoothCorrectionDataSource;
            }
        }
        #endregion;
    }
}
