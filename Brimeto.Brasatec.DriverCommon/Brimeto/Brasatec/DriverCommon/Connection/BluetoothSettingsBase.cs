namespace Brimeto.Brasatec.DriverCommon.Connection
{
    using System;
    using System.Text.RegularExpressions;
    using Brimeto.Brasatec.Connection;

    /// <summary>
    /// Base class for Bluetooth connection.
    /// </summary>
    public class BluetoothSettingsBase : IBluetoothSettings
    {
        private IBluetoothParameter bluetoothParameter;
        /// <summary>
        /// Protected, so instances are created only through subclasses.
        /// </summary>
        protected BluetoothSettingsBase()
        {
        }

        /// <summary>
        /// Gets or sets Bluetooth connection parameter.
        /// </summary>
        public virtual IBluetoothParameter BluetoothParameter
        {
            get
            {
                return this.bluetoothParameter;
            }

            set
            {
                this.bluetoothParameter = value;
            }
        }

        /// <summary>
        /// Construct a BluetoothParameterAddress with the Bluetooth address of the device. Can't be null - will throw a ArgumentNullException. 
        /// </summary>
        /// <param name="address"></param>
        /// <returns></returns>
        public IBluetoothParameterAddress CreateBluetoothParameter(string address)
        {
            // A null or empty address falls through to the ArgumentException at the end.
            if (!string.IsNullOrEmpty(address))
            {
                // Quick reject. The device part must be exactly 12 characters, so anything shorter
                // cannot be valid, e.g. 11 characters fails here before the regex runs.
                if (address.Length < 12)
                {
                    throw new ArgumentException("Invalid Bluetooth address [number of characters]");
                }

                // Anchored pattern: an alphanumeric run, optionally followed by a dot and digits.
                // "0123456789AB" and "0123456789AB.3" both pass, while "01:23:45:67:89:AB" fails
                // on the colons. Letters beyond hex digits are accepted.
                var bluetoothAddressRegex = new Regex("^([a-zA-Z0-9]*)(\\.\\d*)?$");
                var matches = bluetoothAddressRegex.Matches(address);
                // Because of the anchors there is either one match or none, so a count other than
                // one means the string did not fit the pattern.
                if (matches.Count != 1)
                {
                    throw new ArgumentException("Invalid Bluetooth address [Invalid characters]");
                }

                // Group 1 holds the part before the dot. "0123456789ABC" (13 characters) passes
                // the regex but fails here, as does a 12-character total such as "0123456789.5".
                if (matches[0].Groups[1].Value.Length != 12)
                {
                    throw new ArgumentException("Invalid Bluetooth address [number of characters]");
                }

                // The address is stored as given, including any dot suffix.
                return this.CreateBluetoothParameterInternal(address);
            }

            throw new ArgumentException("Bluetooth Device Address is not specified");
        }

        /// <summary>
        /// Performs no validation. Only callers that have already checked the address should use
        /// it.
        /// </summary>
        protected IBluetoothParameterAddress CreateBluetoothParameterInternal(string address)
        {
            var param = new BluetoothParameterAddress();
            param.Address = address;
            return param;
        }

        /// <summary>
        /// Construct a BluetoothParameterComPort with the Com port number (outbound) of the bluetooth server (Sensor). Can't be null - will throw a ArgumentNullException. 
        /// </summary>
        /// <param name="port"></param>
        /// <returns></returns>
        public IBluetoothParameterComPort CreateBluetoothParameter(int port)
        {
            // The port is stored without any range check.
            var param = new BluetoothParameterComPort();
            param.Port = port;
            return param;
        }
    }
}
