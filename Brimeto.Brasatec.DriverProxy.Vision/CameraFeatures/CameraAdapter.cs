using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec;
using Brimeto.Brasatec.Connection;
using Brimeto.Brasatec.DriverProxy.Vision.Wrapper;
using Brimeto.Brasatec.Interfaces.Vision.Camera;
using Brimeto.Brasatec.Interfaces.Vision.CaptureParameter;
using Brimeto.Brasatec.Interfaces.Vision.Property;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverProxy.Vision.Bridge.Features.Vision;
using Brimeto.ContractsProxy.Bridge;

namespace CameraFeatures
{
    /// <summary>
    /// Representation of a camera device.
    /// </summary>
    internal class CameraAdapter : ICamera, IProxyObjectHolder<ICameraProxy>
    {
        /// <summary>
        /// SensorBase that belongs to the camera
        /// </summary>
        private readonly ProxySensor m_sensorBase;

        /// <summary>
        /// This field belongs to the Parameter Propertie
        /// </summary>
        private IEnumerable<ICaptureParameter> m_parameter;
 

        /// <summary>
        /// This method converts a generic list of capture parameters to a vector object.
        /// </summary>
        /// <param name="parameters">The list to convert.</param>
        /// <returns></returns>
        public static ICaptureParameterVector ToProxyVector(IEnumerable<ICaptureParameter> parameters)
        {
            // Order of the input is kept in the vector. An empty input gives an empty vector.
            ICaptureParameterVector proxyParameters = new ICaptureParameterVector();
            // Every element must be a wrapper that holds a native capture parameter; the first one
            // that is not aborts the whole conversion with BrasatecException, so no partly filled
            // vector is returned.
            foreach (var x in parameters)
            {
                var proxyHolder = x as IProxyObjectHolder<ICaptureParameterProxy>;
                if (proxyHolder != null)
                    proxyParameters.Add(proxyHolder.ProxyObject);
                else
                    throw new BrasatecException("Unknown ICaptureParameter subclass", -1);
            }
            return proxyParameters;
        }

        /// <summary>
        /// Internal reference to the created camera features.
        /// </summary>
        private readonly List<ICameraFeature> m_internalFeatures = new List<ICameraFeature>();

        /// <summary>
        /// Initializes a new instance of the <see cref="CameraAdapter"/> class.
        /// </summary>
        /// <param name="proxySensor">The underlying BRASATEC sensor surface.</param>
        /// <param name="proxy">The associated proxy instance.</param>
        public CameraAdapter(ProxySensor proxySensor, ICameraProxy proxy)
        {
            // The sensor is kept because the feature constructors need it and the connection
            // checks read its state.
            m_sensorBase = proxySensor;
            ProxyObject = proxy;
            // Starts as an empty list so that readers of Parameter see an empty sequence before
            // anything is assigned.
            Parameter = new List<ICaptureParameter>();
        }

        /// <summary>
        /// Gets the camera info.
        /// </summary>
        public CameraInformation CameraInfo
        {
            // Reads fresh information from the proxy on every access and maps it to the public
            // type; nothing is cached.
            get { return Brimeto.Brasatec.DriverCommon.MappingTable<BrasatecVision.CameraInformationMap, CameraInformation, CameraInformationProxy>.Map.MapValueToKey(ProxyObject.getCameraInfo()); }
        }

        /// <summary>
        /// Indicates whether the camera has the specified imaging property.
        /// </summary>
        /// <param name="type">The type.</param>
        /// <returns><c>true</c> if the imaging property is supported by the camera, otherwise <c>false</c>.</returns>
        public bool HasProperty(ImagingPropertyType type)
        {
            // The map check comes first so that types with no native counterpart answer false
            // instead of failing in MapKeyToValue.
            return ImagingPropertyTypeMap.Map.HasValueForKey(type) && ProxyObject.hasProperty(ImagingPropertyTypeMap.Map.MapKeyToValue(type));
        }

        public bool HasTypedProperty<T>(ImagingPropertyType<T> type) where T : class, IImagingProperty
        {
            // Same rule as HasProperty; the typed overload only constrains the result type.
            return ImagingPropertyTypeMap.Map.HasValueForKey(type) && ProxyObject.hasProperty(ImagingPropertyTypeMap.Map.MapKeyToValue(type));
        }

        /// <summary>
        /// One-to-one mapping from public imaging property types to native ones; a public type left
        /// out here is reported as unsupported by HasProperty and GetProperty.
        /// </summary>
        private class ImagingPropertyTypeMap : Brimeto.Brasatec.DriverCommon.MappingTable<ImagingPropertyTypeMap, ImagingPropertyType, ImagingPropertyTypeProxy>
        {
            protected override void Fill()
            {
                Add(ImagingPropertyType.CameraID, ImagingPropertyTypeProxy.IPT_CameraID);
                Add(ImagingPropertyType.Distortion, ImagingPropertyTypeProxy.IPT_Distortion);
                Add(ImagingPropertyType.Orientation, ImagingPropertyTypeProxy.IPT_Orientation);
                Add(ImagingPropertyType.RelativeToTelescope, ImagingPropertyTypeProxy.IPT_CameraRelativeToTelescope);
                Add(ImagingPropertyType.Intrinsic, ImagingPropertyTypeProxy.IPT_Intrinsic);
                Add(ImagingPropertyType.Lens, ImagingPropertyTypeProxy.IPT_Lens);
                Add(ImagingPropertyType.CalibrationDate, ImagingPropertyTypeProxy.IPT_CalibrationDate);
                Add(ImagingPropertyType.CameraSpecs, ImagingPropertyTypeProxy.IPT_CameraSpecs);
                Add(ImagingPropertyType.SerialNumber, ImagingPropertyTypeProxy.IPT_SerialNumber);
            }
        }

        /// <summary>
        /// Retrieves a image property by the given <see cref="ImagingPropertyType"/>  
        /// </summary>
        /// <param name="type">The <see cref="ImagingPropertyType"/></param>
        /// <returns>The imaging property.</returns>
        public IImagingProperty GetProperty(ImagingPropertyType type)
        {
            // Types with no entry in the map yield null without any call to the proxy.
            if (!ImagingPropertyTypeMap.Map.HasValueForKey(type))
                return null;

            var pl = ProxyObject.getProperty(ImagingPropertyTypeMap.Map.MapKeyToValue(type));
            // Dispatches on the type reported by the returned property rather than the requested
            // one; only orientation and camera ID are turned into public objects, every other
            // supported type yields null.
            var propertyType = pl.getImagingPropertyType();
            if (propertyType == ImagingPropertyTypeProxy.IPT_Orientation)
                return new OrientationProperty(IImagingPropertyProxy.getCameraImagePropertyOrientation(pl));
            else if (propertyType == ImagingPropertyTypeProxy.IPT_CameraID)
                return new CameraIdProperty(IImagingPropertyProxy.getCameraImagePropertyCameraId(pl));
            else return null;
        }

        public TImagingProperty GetProperty<TImagingProperty>(ImagingPropertyType<TImagingProperty> type) where TImagingProperty : class, IImagingProperty
        {
            if (!ImagingPropertyTypeMap.Map.HasValueForKey(type))
                return null;

            var pl = ProxyObject.getProperty(ImagingPropertyTypeMap.Map.MapKeyToValue(type));
            var propertyType = pl.getImagingPropertyType();
            // With "as", a property whose class does not match TImagingProperty also yields null
            // instead of throwing.
            if (propertyType == ImagingPropertyTypeProxy.IPT_Orientation)
                return new OrientationProperty(IImagingPropertyProxy.getCameraImagePropertyOrientation(pl)) as TImagingProperty;
            else if (propertyType == ImagingPropertyTypeProxy.IPT_CameraID)
                return new CameraIdProperty(IImagingPropertyProxy.getCameraImagePropertyCameraId(pl)) as TImagingProperty;
            else return null;
        }

        /// <summary>
        /// Indicates whether the camera has the specified feature.
        /// </summary>
        /// <param name="type">The type of the feature.</param>
        /// <returns><c>true</c> if the feature is supported, otherwise <c>false</c></returns>
        public bool HasFeature(CameraFeatureType type)
        {
            // Throws unless the sensor's connection state equals the default value of
            // ConnectionState, so the proxy is queried for features only in that state.
            if (m_sensorBase.ConnectionState != default(ConnectionState))
                throw new NotConnectedException();
            return ProxyObject.hasFeature(CameraFeatureTypeMap.Map.MapKeyToValue(type));
        }

        /// <summary>
        /// Indicates whether the camera has the specified feature.
        /// </summary>
        /// <typeparam name="TCameraFeature">The feature.</typeparam>
        /// <param name="type">The type.</param>
        /// <returns><c>true</c> if the feature is supported, otherwise <c>false</c></returns>
        public bool HasTypedFeature<TCameraFeature>(CameraFeatureType<TCameraFeature> type) where TCameraFeature : class, ICameraFeature
        {
            // Delegates to the untyped overload, so the same connection check applies.
            return HasFeature(type);
        }

        /// <summary>
        /// Gets the camera feature.
        /// </summary>
        /// <param name="type">The type.</param>
        /// <returns>The feature</returns>
        public ICameraFeature GetFeature(CameraFeatureType type)
        {
            // Same connection rule as HasFeature, checked before taking the lock so a call in any
            // other state never touches the cache or the proxy.
            if (m_sensorBase.ConnectionState != default(ConnectionState))
                throw new NotConnectedException();


            // The cache list doubles as the lock object, so concurrent callers asking for the same
            // type see one shared feature instance rather than each creating their own.
            lock (m_internalFeatures)
            {
                var featureType = type;
                // A feature type is created at most once per adapter; later calls return the
                // cached instance, even if the proxy would now answer differently.
                if (m_internalFeatures.Where(x => x.FeatureType == featureType).Any()) 
                    return m_internalFeatures.First(x => x.FeatureType == featureType);

                ICameraFeatureProxy cameraFeatureProxy = ProxyObject.getFeature(CameraFeatureTypeMap.Map.MapKeyToValue(featureType));
                ICameraFeature feature = null;
                // Nothing is cached when the proxy has no feature of this type, so a later call
                // asks the proxy again.
                if (cameraFeatureProxy == null)
                    return null;

                // Video, panorama and focus features receive the sensor so they can reach it
                // later; the image feature is built from its proxy alone.
                if (featureType == CameraFeatureType.Video)
                    feature = new VideoCameraFeature(m_sensorBase, ICameraFeatureProxy.getCameraFeatureVideo(cameraFeatureProxy));
                else if (featureType == CameraFeatureType.Image)
                    feature = new ImageFeature(ICameraFeatureProxy.getCameraFeatureImage(cameraFeatureProxy));
                else if (featureType == CameraFeatureType.Panoramic)
                    feature = new PanoramaCameraFeature(m_sensorBase, ICameraFeatureProxy.getCameraFeaturePanorama(cameraFeatureProxy));
                else if (featureType == CameraFeatureType.Focus)
                    feature = new FocusFeature(m_sensorBase, ICameraFeatureProxy.getCameraFeatureFocus(cameraFeatureProxy));

                m_internalFeatures.Add(feature);
                return feature;
            }
        }

        /// <summary>
        /// Covers the four feature types GetFeature knows how to build; HasFeature and GetFeature
        /// call MapKeyToValue without checking HasValueForKey first.
        /// </summary>
        private class CameraFeatureTypeMap : Brimeto.Brasatec.DriverCommon.MappingTable<CameraFeatureTypeMap, CameraFeatureType, CameraFeatureTypeProxy>
        {
            protected override void Fill()
            {
                this.Add(CameraFeatureType.Focus, CameraFeatureTypeProxy.CFT_Focus);
                this.Add(CameraFeatureType.Panoramic, CameraFeatureTypeProxy.CFT_Panorama);
                this.Add(CameraFeatureType.Video, CameraFeatureTypeProxy.CFT_Video);
                this.Add(CameraFeatureType.Image, CameraFeatureTypeProxy.CFT_Image);
            }

        }

        /// <summary>
        /// Gets the camera feature of the given type.
        /// </summary>
        /// <typeparam name="TCameraFeature">The type of camera feature.</typeparam>
        /// <param name="type">The type.</param>
        /// <returns>The camera feature.</returns>
        /// <exception cref="NotConnectedException">throws if camera is not connected</exception>
        public TCameraFeature GetFeature<TCameraFeature>(CameraFeatureType<TCameraFeature> type) where TCameraFeature : class, ICameraFeature
        {
            // Goes through the untyped overload, so caching and the connection check apply here
            // too; the cast throws InvalidCastException if the cached or created feature is not a
            // TCameraFeature.
            return (TCameraFeature)GetFeature((CameraFeatureType)type);
        }

        /// <summary>
        /// Kept locally only; assigning does not pass anything to the proxy, and null is stored as
        /// given.
        /// </summary>
        public IEnumerable<ICaptureParameter> Parameter
        {
            get
            {
                return m_parameter;
            }
            set
            {
                m_parameter = value;
            }
        }

        /// <summary>
        /// Mapping between public and native capture parameter types; a type added here also needs
        /// a case in WrapCaptureParameter to be convertible.
        /// </summary>
        internal class CaptureParameterTypeMap : Brimeto.Brasatec.DriverCommon.MappingTable<CaptureParameterTypeMap, CaptureParameterType, CaptureParameterTypeProxy>
        {
            protected override void Fill()
            {
                this.Add(CaptureParameterType.ImageFormat, CaptureParameterTypeProxy.CPT_ImageFormat);
                this.Add(CaptureParameterType.PanoramaOverlap, CaptureParameterTypeProxy.CPT_PanoramaOverlap);
                this.Add(CaptureParameterType.Brightness, CaptureParameterTypeProxy.CPT_Brightness);
                this.Add(CaptureParameterType.Frame, CaptureParameterTypeProxy.CPT_Frame);
                this.Add(CaptureParameterType.FrameRateMaximum, CaptureParameterTypeProxy.CPT_FrameRateMaximum);
                this.Add(CaptureParameterType.WhiteBalance, CaptureParameterTypeProxy.CPT_WhiteBalance);
                this.Add(CaptureParameterType.Sharpness, CaptureParameterTypeProxy.CPT_Sharpness);
                this.Add(CaptureParameterType.BrightnessReferenceWindow, CaptureParameterTypeProxy.CPT_BrightnessReferenceWindow);
                this.Add(CaptureParameterType.DynamicRange, CaptureParameterTypeProxy.CPT_DynamicRange);
                this.Add(CaptureParameterType.VideoResolution, CaptureParameterTypeProxy.CPT_VideoResolution);
                this.Add(CaptureParameterType.ImageResolution, CaptureParameterTypeProxy.CPT_ImageResolution);
                this.Add(CaptureParameterType.OpticalZoom, CaptureParameterTypeProxy.CPT_OpticalZoom);
                this.Add(CaptureParameterType.VideoDigitalZoom, CaptureParameterTypeProxy.CPT_VideoDigitalZoom);
                this.Add(CaptureParameterType.PanoramaResolution, CaptureParameterTypeProxy.CPT_PanoramaResolution);
                this.Add(CaptureParameterType.VideoQuality, CaptureParameterTypeProxy.CPT_VideoQuality);
                this.Add(CaptureParameterType.PanoramaExposureMode, CaptureParameterTypeProxy.CPT_PanoramaExposureMode);
            }
        }

        /// <summary>
        /// This method converts from the BRASATEC capture parameter object to the generic capture parameters.
        /// </summary>
        /// <param name="captureParameterProxy">The BRASATEC capture parameter instance to convert from.</param>
        /// <returns>the generic capture parameter.</returns>
        internal static ICaptureParameter WrapCaptureParameter(ICaptureParameterProxy captureParameterProxy)
        {
            // Each native parameter type gets its own wrapper class, with white balance using the
            // general adapter; any type without a case throws BrasatecException with code -1.
            switch (captureParameterProxy.getType())
            {
                case CaptureParameterTypeProxy.CPT_ImageFormat:
                    return new ImageFormatCaptureParameter(captureParameterProxy);
                case CaptureParameterTypeProxy.CPT_Frame:
                    return new CaptureParameterFrame(captureParameterProxy);
                case CaptureParameterTypeProxy.CPT_FrameRateMaximum:
                    return new FrameRateMaximumParameter(captureParameterProxy);
                case CaptureParameterTypeProxy.CPT_WhiteBalance:
                    return new CaptureParameterAdapter(captureParameterProxy);
                case CaptureParameterTypeProxy.CPT_OpticalZoom:
                    return new OpticalZoomCaptureParameter(captureParameterProxy);
                case CaptureParameterTypeProxy.CPT_Sharpness:
                    return new SharpnessParameter(captureParameterProxy);
                case CaptureParameterTypeProxy.CPT_VideoDigitalZoom:
                    return new DigitalZoomParameter(captureParameterProxy);
                case CaptureParameterTypeProxy.CPT_VideoResolution:
                    return new VideoResolutionParameter(captureParameterProxy);
                case CaptureParameterTypeProxy.CPT_VideoQuality:
                    return new VideoQualityParameter(captureParameterProxy);
                case CaptureParameterTypeProxy.CPT_ImageResolution:
                    return new ResolutionCaptureParameter(captureParameterProxy);
                case CaptureParameterTypeProxy.CPT_Brightness:
                    return new BrightnessCaptureParameter(captureParameterProxy);
                case CaptureParameterTypeProxy.CPT_DynamicRange:
                    return new DynamicRangeCaptureParameter(captureParameterProxy);
                case CaptureParameterTypeProxy.CPT_PanoramaOverlap:
                    return new PanoramaOverlapParameter(captureParameterProxy);
                case CaptureParameterTypeProxy.CPT_PanoramaExposureMode:
                    return new PanoramaExposureModeParameter(captureParameterProxy);
                case CaptureParameterTypeProxy.CPT_BrightnessReferenceWindow:
                    return new BrightnessReferenceWindowCaptureParameter(captureParameterProxy);
                case CaptureParameterTypeProxy.CPT_PanoramaResolution:
                    return new PanoramaResolutionParameter(captureParameterProxy);

                default:
                    throw new BrasatecException("captureParameterProxy is not supported", -1);
            }
        }

        #region IProxyObjectHolder<ICameraProxy> Members

        /// <summary>
        /// Gets the proxy object.
        /// </summary>
        public ICameraProxy ProxyObject { get; private set; }

        /// <summary>
        /// Updates properties from the proxy object.
        /// </summary>
        public void UpdateFromProxy()
        {
        }

        #endregion
    }
}
