/*
 * Links a Bluetooth connection parameter to a connection-parameter proxy. The constructor stores
 * the proxy and then rebuilds the local Bluetooth parameter from the address the proxy holds.
 * Assigning BluetoothParameter pushes an address into the proxy's Bluetooth settings, and for a
 * COM-port parameter it looks up the address first. Reading an address-type parameter pulls the
 * current address back from the proxy.
 */
using System;
using Brimeto.Brasatec.Connection;
using Brimeto.Brasatec.DriverCommon.Connection;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Common.Bridge.Connection;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;

namespace App.BrasatecDriver
{
    internal class BluetoothConnectionParameter : ConnectionParameterBluetoothSocketSettings, IProxyObjectHolder<IConnectionParameterProxy>
    {
        private ICommunicator _icommunicator;
        private ICommunicatorProxy _communicator;
        private IBluetoothParameter _bluetoothParameter;
        private IConnectionParameterProxy _proxyObject;

        public BluetoothConnectionParameter(IConnectionParameterProxy proxyObject)
        {
            // ProxyObject must be assigned before UpdateFromProxy runs, because BluetoothSettings
            // reads it.
            ProxyObject = proxyObject;
            UpdateFromProxy();
        }

        public IConnectionParameterProxy ProxyObject
        {
            get { return _proxyObject; }
            private set { _proxyObject = value; }
        }

        private IConnectionParameterBluetoothSettingsProxy BluetoothSettings
        {
            // The settings object is asked for again from the proxy on every access instead of
            // being cached.
            get { return IConnectionParameterProxy.getBluetoothSettings(ProxyObject); }
        }

        public override IBluetoothParameter BluetoothParameter
        {
            set
            {
                _bluetoothParameter = value;
                // A null value is stored, but nothing is sent, so the proxy keeps its earlier
                // address.
                if (_bluetoothParameter != null && _bluetoothParameter.Type == BluetoothParameterType.Address)
                {
                    // A null address is sent to the proxy as an empty string.
                    BluetoothSettings.setAddress(((IBluetoothParameterAddress) _bluetoothParameter).Address ?? string.Empty);
                }
                else if (_bluetoothParameter != null && _bluetoothParameter.Type == BluetoothParameterType.ComPort)
                {
                    var address = BluetoothSerialPort.PortToAddress(((IBluetoothParameterComPort) _bluetoothParameter).Port);
                    // PortToAddress returns null when no Bluetooth device matches the port or the
                    // lookup fails. In that case the proxy keeps its old address while the
                    // COM-port parameter is still stored locally.
                    if (!String.IsNullOrEmpty(address))
                    {
                        BluetoothSettings.setAddress(address);
                    }
                }
            }
            get
            {
                // The stored object's Address is overwritten with the proxy's value, so callers
                // see changes made on the proxy side. COM-port parameters are returned unchanged.
                if (_bluetoothParameter != null && _bluetoothParameter.Type == BluetoothParameterType.Address)
                {
                    ((IBluetoothParameterAddress) _bluetoothParameter).Address = BluetoothSettings.getAddress();
                }
                return _bluetoothParameter;
            }
        }

        public override ICommunicator Communicator
        {
            get { return _icommunicator; }
        }

        public void UpdateFromProxy()
        {
            _bluetoothParameter = CreateBluetoothParameterInternal(BluetoothSettings.getAddress());
        }
    }
}
