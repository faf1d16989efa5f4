using System;
using System.Linq;
using System.Management;

namespace Brimeto.Brasatec.DriverProxy.Common.Bridge.Connection
{
    /// <summary>
    /// Provides helper functionalities for bluetooth serial port connections.
    /// </summary>
    public static class BluetoothSerialPort
    {
        /// <summary>
        /// Doubled braces survive string.Format as literal braces around the serial port profile
        /// UUID, and {0} becomes the COM number, so COM9 matches only captions ending in "(COM9)".
        /// </summary>
        private const string QUERY = @"SELECT Caption,PNPDeviceID FROM Win32_PnPEntity WHERE PNPDeviceID LIKE 'BTHENUM\\\\{{00001101-0000-1000-8000-00805F9B34FB}}%' AND Caption LIKE '%(COM{0})'";

        /// <summary>
        /// Converts a port number to a bluetooth address.
        /// </summary>
        /// <param name="port">The port number.</param>
        /// <returns>A valid bluetooth address if the port number is associated with a bluetooth device. Can be <code>null</code> if
        /// the algorithm is unable to determine a valid bluetooth address.</returns>
        public static string PortToAddress(int port)
        {
            // In the query results: Address of the current device will start with last column of the query results. Address of the paired device will end with last column of the query results + 1.
            // There can be multiple devices with the same port number. But one such possible case will be Dun & LAN up and running situation. In this situation we will have at least five relevant arrays:
            // --------------------------------------------------------------------------------
            // localMACAdd.bluetoothDevice.serialPort.1
            // -SAME-.dialUp.1
            // -SAME-.dialUp.2
            // -SAME-.dialUp.3
            // -SAME-.localAreaNet.1
            // DEV_<deviceMAC>&Service#_<serviceNoInHex>	(n >= 1)
            // --------------------------------------------------------------------------------
            // <deviceMAC>.1 will yield to the working address (Serial Port).
            // Example:
            // --------------------------------------------------------------------------------
            // PNPDeviceID	                                                                            Caption
            // BTHENUM\{00001101-0000-1000-8000-00805F9B34FB}_LOCALMFG&0000\E24BE80F2ED5_C00000000	    Standard Serial over Bluetooth link (COM9)
            // BTHENUM\{00001101-0000-1000-8000-00805F9B34FB}_LOCALMFG&0000\E24BE80F2ED5_C00000000	    Standard Serial over Bluetooth link (COM10)
            // BTHENUM\{00001101-0000-1000-8000-00805F9B34FB}_VID&0001577d_PID&0001\7&75543FD&0&70F250AAC265_C00000000	Standard Serial over Bluetooth link (COM10)
            // BTHENUM\{00001101-0000-1000-8000-00805F9B34FB}_VID&0001577d_PID&0001\7&75543FD&0&70F250AAC265_C00000000	Standard Serial over Bluetooth link (COM11)
            // BTHENUM\{00001101-0000-1000-8000-00805F9B34FB}_LOCALMFG&0000\E3705AAEEC6A&Service__0009	Dial-Up Networking (DUN) over Bluetooth link (COM14)
            // BTHENUM\{00001101-0000-1000-8000-00805F9B34FB}_LOCALMFG&0000\E3705AAEEC6A&Service__0006	Dial-Up Networking (DUN) over Bluetooth link (COM14)
            // BTHENUM\{00001101-0000-1000-8000-00805F9B34FB}_LOCALMFG&0000\E3705AAEEC6A&Service__0008	Dial-Up Networking (DUN) over Bluetooth link (COM13)
            // BTHENUM\{00001101-0000-1000-8000-00805F9B34FB}_LOCALMFG&0000\E3705AAEEC6A&Service__0007	Dial-Up Networking (DUN) over Bluetooth link (COM12)
            // BTHENUM\{00001101-0000-1000-8000-00805F9B34FB}_LOCALMFG&0000\E3705AAEEC6A_C00000000	    Standard Serial over Bluetooth link (COM14)
            // --------------------------------------------------------------------------------
            string result = null;
            // Any WMI or parsing failure is swallowed and the method returns null, which callers
            // must treat as "address unknown".
            try
            {
                // A port number that matches no device yields an empty collection, so the method
                // returns null.
                var oSearcher = new ManagementObjectSearcher(new SelectQuery(string.Format(QUERY, port)));
                var searchCollection = oSearcher.Get();

                foreach (var o in searchCollection)
                {
                    var managementObject = (ManagementObject) o;
                        var pnpDeviceId = managementObject["PNPDeviceID"].ToString();

                    // The address is the segment after the last '&', cut at the first '_'; for
                    // "...&0&70F250AAC265_C00000000" that gives "70F250AAC265".
                    var separatorArray = pnpDeviceId?.Split('&');
                    string[] parts = separatorArray?.Last().Split('_');
                    string localMacAddress = parts?.First();
                    string portString;
                    int workingSerialPort;

                    // Entries whose segment is not a twelve-character address, or is all zeros,
                    // are skipped so a later row can still match.
                    if (localMacAddress == null || localMacAddress.Length != 12 || localMacAddress == "000000000000") continue;
                    // retrieve unsigned integer assigned with working serial port
                    portString = parts.Last().Substring(1);
                    // The suffix after the leading letter is read as hex and incremented;
                    // "C00000000" gives 0 + 1 = 1, producing "70F250AAC265.1".
                    workingSerialPort = int.Parse(portString, System.Globalization.NumberStyles.HexNumber) + 1;

                    // Only the first usable row is taken, so with several devices on one port the
                    // result depends on query order.
                    result = localMacAddress + "." + workingSerialPort;		// get the next one for serial port
                    break;
                }
            }
            catch (Exception)
            {
            }

            return result;
        }

    }
}
