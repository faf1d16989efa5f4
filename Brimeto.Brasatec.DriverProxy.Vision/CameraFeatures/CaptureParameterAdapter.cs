using System;
using System.Collections.Generic;
using System.Linq;

using Brimeto.Brasatec.DriverProxy.Vision.Wrapper;
using Brimeto.Brasatec.Interfaces.Vision.CaptureParameter;
using Brimeto.Brasatec.Interfaces.Vision.Image;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverCommon;


namespace CameraFeatures
{
    /// <summary>
    /// This class represents a white balance capture parameter to configure a capture.
    /// </summary>
    internal class CaptureParameterAdapter : ICaptureParameterWhiteBalance, IProxyObjectHolder<ICaptureParameterProxy>
    {
        #region Fields
        private readonly ICaptureParameterProxy captureParameterProxy;

        /// <summary>
        /// One row per public mode; the public and native values are converted in both directions
        /// through this table, so a mode missing here cannot pass through the adapter either way.
        /// </summary>
        private class CaptureParameterAdapters : MappingTable<CaptureParameterAdapters, WhiteBalanceType, WhiteBalanceTypeProxy>
        {
            protected override void Fill()
            {
                this.Add(WhiteBalanceType.Automatic, WhiteBalanceTypeProxy.WBT_Automatic);
                this.Add(WhiteBalanceType.Cloudy, WhiteBalanceTypeProxy.WBT_Cloudy);
                this.Add(WhiteBalanceType.Daylight, WhiteBalanceTypeProxy.WBT_Daylight);
                this.Add(WhiteBalanceType.LightBulb, WhiteBalanceTypeProxy.WBT_LightBulb);
                this.Add(WhiteBalanceType.Neon, WhiteBalanceTypeProxy.WBT_Neon);
            }
        }
        #endregion

        #region Constructor

        /// <summary>
        /// Initializes a new instance of the <see cref="CaptureParameterAdapter"/> class.
        /// </summary>
        public CaptureParameterAdapter(ICaptureParameterProxy proxy)
        {
            // The proxy is kept as given and is the only source of state; every member reads or
            // writes through it.
            captureParameterProxy = proxy;
        }
        #endregion

        #region ICaptureParameterWhiteBalance Members

        /// <summary>
        /// Type of a capture parameter
        /// </summary>
        public CaptureParameterType Type
        {
            get
            {
                // Constant: white balance is always reported as a white balance parameter, whatever
                // the proxy holds.
                return CaptureParameterType.WhiteBalance;
            }
        }
        
        /// <summary>
        /// Get the list of supported white balance types in this capture configuration.
        /// </summary>
        /// <returns>List of supported white balance types</returns>
        public IEnumerable<WhiteBalanceType> ListSupportedWhiteBalanceTypes()
        {
            // Each call goes through the proxy to the driver, so nothing is cached between calls.
            WhiteBalanceTypeVector whiteBalanceTypeVector = ProxyObject.getCaptureParameterWhiteBalance().listSupportedWhiteBalanceTypes();
            foreach (WhiteBalanceTypeProxy whiteBalanceTypeProxy in whiteBalanceTypeVector)
            {
                // Deferred: the driver vector is fetched when enumeration starts, not when this
                // method is called, and each new enumeration queries the driver again.
                yield return MappingTable<CaptureParameterAdapters, WhiteBalanceType, WhiteBalanceTypeProxy>.Map.MapValueToKey(whiteBalanceTypeProxy);
            }
        }

        /// <summary>
        /// Determines if the white balance is supported or not.
        /// </summary>
        /// <param name="whiteBalanceType">The type of the white balance</param>
        /// <returns>true if it is supported, otherwise false.</returns>
        public bool IsSupported(WhiteBalanceType whiteBalanceType)
        {
            // The public value is converted before the driver is asked, so the check runs against
            // the native value.
            return ProxyObject.getCaptureParameterWhiteBalance().isSupported(MappingTable<CaptureParameterAdapters, WhiteBalanceType, WhiteBalanceTypeProxy>.Map.MapKeyToValue(whiteBalanceType));
        }

        /// <summary>
        /// Current white balance type in capture configuration
        /// </summary>
        public WhiteBalanceType WhiteBalanceType
        {
            get
            {
                // Each read asks the driver for its current value rather than returning a value
                // stored here.
                return MappingTable<CaptureParameterAdapters, WhiteBalanceType, WhiteBalanceTypeProxy>.Map.MapValueToKey(ProxyObject.getCaptureParameterWhiteBalance().getWhiteBalanceType());
            }
            set
            {
                // The value is converted to the native value before it reaches the driver; this
                // adapter keeps no copy of it.
                ProxyObject.getCaptureParameterWhiteBalance().setWhiteBalanceType(MappingTable<CaptureParameterAdapters, WhiteBalanceType, WhiteBalanceTypeProxy>.Map.MapKeyToValue(value));
            }
        }
        #endregion

        #region IProxyObjectHolder<ICaptureParameterProxy> Members
        /// <summary>
        /// Exposes the same proxy passed to the constructor.
        /// </summary>
        public ICaptureParameterProxy ProxyObject
        {
            get { return captureParameterProxy; }
        }

        /// <summary>
        /// Informs the holder that its object has been updated from proxy.
        /// The holder can for instance fill its collections from proxy data.
        /// </summary>
        public void UpdateFromProxy()
        {
        }
        #endregion
    }
}
