/*
 * Adapts a link-parameter proxy to the common Bluetooth modem settings type. Setting the address
 * or either PIN writes the value to the proxy, with null sent as an empty string, and then to the
 * base class. The base constructor receives a delegate that builds the device list. Each time it
 * runs, the delegate asks the proxy to load devices and copies each one into a BluetoothDevice.
 * The Bluetooth-modem view of the proxy is looked up from ProxyObject on every access rather than
 * cached.
 */
using System.Collections.Generic;
using Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Rtk;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Gnss.Wrapper;
using Brimeto.Brasatec.Interfaces.Gnss.Rtk;

namespace App.Gnss
{
    class BluetoothModemLinkSettings : Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Rtk.LinkParameterBluetoothModemSettings, IProxyObjectHolder<ILinkParameterProxy>
    {
        /// <summary>
        /// Resolved on every use, so each call works against whatever ProxyObject holds at that
        /// moment.
        /// </summary>
        private ILinkParameterBluetoothModemSettingsProxy LinkParameterBluetoothModemSettingsProxy
        {
            get { return ILinkParameterProxy.getLinkParameterBluetoothModemSettings(ProxyObject); }
        }

        /// <summary>
        /// The device lister gets its own copy of the proxy reference because the base constructor
        /// runs before ProxyObject is assigned, and C# does not allow `this` in base constructor
        /// arguments.
        /// </summary>
        public BluetoothModemLinkSettings(ILinkParameterProxy proxyObject)
            : base(new BluetoothDeviceLister { linkParameterProxy = proxyObject }.LoadBluetoothDevices)
        {
            ProxyObject = proxyObject;
        }

        public ILinkParameterProxy ProxyObject { get; private set; }

        public void UpdateFromProxy()
        {
        }

        /// <summary>
        /// Pushes the address and both PINs to the proxy.
        /// </summary>
        public void SetBluetoothAddress(string blueToothAddress, string bluetoothPIN, string modemPIN)
        {
            // Only the proxy is written here. The base class's stored address and PINs stay
            // unchanged, unlike with the property setters below.
            LinkParameterBluetoothModemSettingsProxy.setBluetoothAddress(blueToothAddress ?? string.Empty);
            LinkParameterBluetoothModemSettingsProxy.setBluetoothPin(bluetoothPIN ?? string.Empty);
            LinkParameterBluetoothModemSettingsProxy.setModemPin(modemPIN ?? string.Empty);
        }

        public override string BluetoothAddress
        {
            set
            {
                // The proxy is written first with null replaced by "". The base then receives the
                // raw value, so after setting null the base holds null while the proxy holds "".
                LinkParameterBluetoothModemSettingsProxy.setBluetoothAddress(value ?? string.Empty);
                base.BluetoothAddress = value;
            }
        }

        public override string BluetoothPin
        {
            set
            {
                LinkParameterBluetoothModemSettingsProxy.setBluetoothPin(value ?? string.Empty);
                base.BluetoothPin = value;
            }
        }

        public override string ModemPin
        {
            set
            {
                LinkParameterBluetoothModemSettingsProxy.setModemPin(value ?? string.Empty);
                base.ModemPin = value;
            }
        }

        private sealed class BluetoothDeviceLister
        {
            public ILinkParameterProxy linkParameterProxy;

            /// <summary>
            /// Runs whenever the base invokes the delegate, giving a fresh proxy query each time.
            /// An empty vector produces an empty container.
            /// </summary>
            internal BluetoothDeviceListContainer LoadBluetoothDevices()
            {
                BluetoothDeviceVector deviceVector = ILinkParameterProxy.getLinkParameterBluetoothModemSettings(linkParameterProxy).loadBluetoothDevices().getList();
                var devices = new List<IBluetoothDevice>();
                foreach (BluetoothDeviceProxy device in deviceVector)
                {
                    devices.Add(new BluetoothDevice(device.getAddress(), device.getName()));
                }
                return new BluetoothDeviceListContainer(devices);
            }
        }
    }
}
