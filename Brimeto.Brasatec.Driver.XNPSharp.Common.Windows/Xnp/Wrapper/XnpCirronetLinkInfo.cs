using System;
using Brimeto.Xnp.XnpClient.Interop;

namespace Brimeto.Xnp.Wrapper
{
    /// <summary>
    /// Describes a serial radio link: a COM port, a network number, a lockout key and how carrier
    /// detect is sensed.
    /// </summary>
    internal class XnpCirronetLinkInfo : XnpLinkInfo
    {
        /// <summary>
        /// Network numbers must be in the range 0 to 63, 64 values in all; the constructor rejects
        /// anything else.
        /// </summary>
        public const SByte NetworkNumberMin = 0;
        public const SByte NetworkNumberMax = 63; // out of the 64 available network numbers, network number 63 is the only One that won't be used by SNM (Site Network Manager) as part of a learn
        /// <summary>
        /// The lockout key takes the full byte range, 0 to 255.
        /// </summary>
        public const byte LockoutKeyMin = 0;
        public const byte LockoutKeyMax = 255;

        /// <summary>
        /// Specifies the method of carrier detect which should be used. This does not effect wireless links.
        /// DCD - Detect the Data Carrier of the Radio.
        /// RING - uses the Ring Indicator Pin of the connected serial port, to detect a carrier.
        /// </summary>
        /// <remarks>
        /// On most platform, if the serial adapter doesn't supply a connected DCD (or Data Carrier Detect) signal
        /// then the connect will fail with an error indicating to modify the carrier detect method to RING.
        /// </remarks>
        internal enum CarrierDetect{ DCD, RING};

        public override string Description
        {
            // For example, "CirronetLink to COM3".
            get { return string.Format("{0} to {1}", LinkType, ComPortName); } 
        }

        //it suggests 30 seconds as a minimum when negotiating for the wireless network
        public override uint ConnectionTimeoutMs
        {
            // The radio link allows 30 seconds, three times the TCP link's 10 seconds.
            get { return 30000; }
        }

        private string comPortName;
        public string ComPortName
        {
            get { return comPortName; }
            private set { comPortName = value; }
        }

        private SByte networkNumber;
        public SByte NetworkNumber
        {
            get { return networkNumber; }
            private set { networkNumber = value; }
        }

        private byte lockoutKey;
        /// <summary>
        /// Key number to be used when creating a new network. Has no effect in learning a wireless network.
        /// </summary>
        public byte LockoutKey
        {
            get { return lockoutKey; }
            private set { lockoutKey = value; }
        }

        private CarrierDetect carrierDetectMethod;
        /// <summary>
        /// The method of CarrierDetect which will be used by the radio link.
        /// </summary>
        /// <remarks>
        /// This only applies to wired links.
        /// </remarks>
        public CarrierDetect CarrierDetectMethod
        {
            get { return carrierDetectMethod; }
            private set { carrierDetectMethod = value; }
        }

        /// <summary>
        /// Specifies RING as the Carrier Detect signal.
        /// </summary>
        /// <param name="comPortName">The name of a connected Serial port on which a radio is attached.</param>
        /// <param name="networkNumber">The network number to connect the radio on.</param>
        /// <param name="lockoutKey">A 1 byte value used to seperate two networks with the same network numbers.</param>
        [Obsolete("Specify which Carrier detect method should be used as the fourth parameter")]
        public XnpCirronetLinkInfo(string comPortName, SByte networkNumber, byte lockoutKey) 
            : this(comPortName, networkNumber, lockoutKey, CarrierDetect.RING) { }

        /// <summary>
        /// Specifies the Carrier Detect signal used on a wired link to a radio.
        /// </summary>
        /// <param name="comPortName">The name of a connected Serial port on which a radio is attached.</param>
        /// <param name="networkNumber">The network number to connect the radio on.</param>
        /// <param name="lockoutKey">A 1 byte value used to seperate two networks with the same network numbers.</param>
        /// <param name="carrierDetectMethod">The Carrier Detect signal used to determine an open connection on the radio.</param>
        public XnpCirronetLinkInfo(string comPortName, SByte networkNumber, byte lockoutKey, CarrierDetect carrierDetectMethod)
            : base("CirronetLink")
        {             
            // The range is checked before any field is set, so an out-of-range number never
            // produces a partly built object.
            if (networkNumber<XnpCirronetLinkInfo.NetworkNumberMin || XnpCirronetLinkInfo.NetworkNumberMax < networkNumber)
            {
                throw new ArgumentOutOfRangeException("networkNumber");
            }
            if (lockoutKey<XnpCirronetLinkInfo.LockoutKeyMin || XnpCirronetLinkInfo.LockoutKeyMax < lockoutKey)
            {
                throw new ArgumentOutOfRangeException("lockoutKey");
            }

            ComPortName = comPortName;
            NetworkNumber = networkNumber;
            LockoutKey = lockoutKey;
            CarrierDetectMethod = carrierDetectMethod;
            
            // This sets the offset to 5, where the base class leaves it at 0.
            TimeoutOffset = 5; //s400 and xlan required xnp response times significantly greater than the learn timeout. 5 seconds here added to learn timeout specified in Connect call.
        }

        #region XnpLinkInfo implementation
        public override int ConnectLink(uint connectTimeout, XnpClientApi.XnpEventCallback eventCallback, XnpClientApi.XnpConnectCallback connectCallback, ref uint linkHandle, ref uint clientAddress, uint pingTimeout)
        {
            // This relies on the numeric values of the two enums matching, as noted on
            // CarrierDetect.
            XnpClientCirronetCarrierDetectMethod method = (XnpClientCirronetCarrierDetectMethod)CarrierDetectMethod;
            // The network number and lockout key are passed as stored; the connect timeout comes
            // from the caller, not from ConnectionTimeoutMs.
            return XnpClientApi.CallXnpConnectLinkCirronet(ComPortName, NetworkNumber, LockoutKey, connectTimeout,
                eventCallback, connectCallback, ref linkHandle, ref clientAddress, pingTimeout, method);
        }

        public override int CreateLink(Brimeto.Xnp.XnpClient.Interop.XnpClientApi.XnpEventCallback eventCallback, Brimeto.Xnp.XnpClient.Interop.XnpClientApi.XnpConnectCallback connectCallback, ref uint linkHandle, uint pingTimeout)
        {
            XnpClientCirronetCarrierDetectMethod method = (XnpClientCirronetCarrierDetectMethod)CarrierDetectMethod;
            // The network number, lockout key and carrier method are the same values the connect
            // and switch calls use.
            return XnpClientApi.CallXnpCreateLinkCirronet(ComPortName, NetworkNumber, LockoutKey, eventCallback, connectCallback, ref linkHandle, pingTimeout, method);
        }

        public override int SwitchTo(uint linkHandle, uint connectTimeout, uint pingTimeout)
        {
            XnpClientCirronetCarrierDetectMethod method = (XnpClientCirronetCarrierDetectMethod)CarrierDetectMethod;
            // The existing handle is reused; only the transport parameters change.
            return XnpClientApi.CallSwitchLinkToCirronet(linkHandle, ComPortName, NetworkNumber, LockoutKey, connectTimeout, pingTimeout, method);
        }
        #endregion
    }
}
