/*
 * Exposes a proxy-backed camera feature through the public camera interfaces. Capture parameter
 * types are translated in both directions between the public enum and the proxy enum by the
 * mapping table that CameraAdapter shares. Support checks, parameter creation and listing all go
 * to the proxy, and their results are mapped back or wrapped.
 */
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverProxy.Vision.Wrapper;
using Brimeto.Brasatec.Interfaces.Vision.Camera;
using Brimeto.Brasatec.Interfaces.Vision.CaptureParameter;
using System.Collections.Generic;

using Brimeto.Brasatec.DriverProxy.Common.Bridge;

namespace CameraFeatures
{
    internal class CameraFeatureAdapter : ICameraFeature, IProxyObjectHolder<ICameraFeatureProxy>
    {
        /// <summary>
        /// Fixed at construction and never read from the proxy.
        /// </summary>
        private readonly CameraFeatureType _FeatureType;
        private readonly ICameraFeatureProxy _ProxyObject;

        public CameraFeatureAdapter(CameraFeatureType featureType, ICameraFeatureProxy proxyObject)
        {
            _FeatureType = featureType;
            _ProxyObject = proxyObject;
        }

        public CameraFeatureType FeatureType
        {
            get { return _FeatureType; }
        }

        /// <summary>
        /// The &amp;&amp; short-circuits, so a type missing from the table returns false without
        /// calling MapKeyToValue or the proxy.
        /// </summary>
        public bool IsSupported(CaptureParameterType captureParameterType)
        {
            return
                MappingTable<CameraAdapter.CaptureParameterTypeMap, CaptureParameterType, CaptureParameterTypeProxy>.Map.HasValueForKey(captureParameterType) == true
                && ProxyObject.isSupported(MappingTable<CameraAdapter.CaptureParameterTypeMap, CaptureParameterType, CaptureParameterTypeProxy>.Map.MapKeyToValue(captureParameterType));
        }

        /// <summary>
        /// Unlike IsSupported, the type is not checked against the table first. The mapped proxy
        /// type goes to the proxy, and the returned object is wrapped by CameraAdapter.
        /// </summary>
        public ICaptureParameter CreateCaptureParameter(CaptureParameterType type)
        {
            return CameraAdapter.WrapCaptureParameter(ProxyObject.createCaptureParameter(MappingTable<CameraAdapter.CaptureParameterTypeMap, CaptureParameterType, CaptureParameterTypeProxy>.Map.MapKeyToValue(type)));
        }

        /// <summary>
        /// This is an iterator, so the proxy is queried only when enumeration starts, and again on
        /// each enumeration.
        /// </summary>
        public IEnumerable<CaptureParameterType> ListSupportedCaptureParameterTypes()
        {
            var supportedCaptureParameterTypesProxy = ProxyObject.listSupportedCaptureParameterTypes();
            foreach (CaptureParameterTypeProxy captureParameterTypeProxy in supportedCaptureParameterTypesProxy)
            {
                // Only map values which are known to us
                if (MappingTable<CameraAdapter.CaptureParameterTypeMap, CaptureParameterType, CaptureParameterTypeProxy>.Map.HasKeyForValue(captureParameterTypeProxy))
                {
                    // Proxy types with no key are skipped, so the result can be shorter than the
                    // proxy's list.
                    CaptureParameterType type = MappingTable<CameraAdapter.CaptureParameterTypeMap, CaptureParameterType, CaptureParameterTypeProxy>.Map.MapValueToKey(captureParameterTypeProxy);
                    yield return type;
                }
            }
        }

        public ICameraFeatureProxy ProxyObject
        {
            get { return _ProxyObject; }
        }

        /// <summary>
        /// The feature type is fixed and every query goes straight to the proxy, so no state is
        /// held here to refresh.
        /// </summary>
        public void UpdateFromProxy()
        {
        }
    }
}
