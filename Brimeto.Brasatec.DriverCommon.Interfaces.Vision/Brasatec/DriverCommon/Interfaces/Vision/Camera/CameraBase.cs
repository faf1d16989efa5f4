using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec.Interfaces.Vision.Camera;
using Brimeto.Brasatec.Interfaces.Vision.CaptureParameter;
using Brimeto.Brasatec.Interfaces.Vision.Property;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Vision.Camera
{
    /// <summary>
    /// Base of a camera: finds its features and imaging properties in the lists a subclass gives.
    /// </summary>
    public abstract class CameraBase : ICamera
    {
        private readonly CameraInformation cameraInfo;
        private IEnumerable<ICaptureParameter> parameter = new List<ICaptureParameter>();

        protected CameraBase(CameraInformation cameraInfo)
        {
            this.cameraInfo = cameraInfo;
        }

        public CameraInformation CameraInfo
        {
            get { return cameraInfo; }
        }

        /// <summary>
        /// The capture parameters the camera's features use.
        /// </summary>
        public IEnumerable<ICaptureParameter> Parameter
        {
            get { return parameter; }
            set { parameter = value; }
        }

        /// <summary>
        /// The imaging properties of the camera.
        /// </summary>
        public abstract IEnumerable<IImagingProperty> Properties { get; }

        /// <summary>
        /// The features of the camera.
        /// </summary>
        protected abstract IEnumerable<ICameraFeature> Features { get; }

        /// <summary>
        /// The feature of the given type, or null when the camera has none.
        /// </summary>
        public ICameraFeature GetFeature(CameraFeatureType type)
        {
            return Features.FirstOrDefault(feature => feature.FeatureType == type);
        }

        public TCameraFeature GetFeature<TCameraFeature>(CameraFeatureType<TCameraFeature> type) where TCameraFeature : class, ICameraFeature
        {
            return GetFeature((CameraFeatureType)type) as TCameraFeature;
        }

        public bool HasFeature(CameraFeatureType type)
        {
            return Features.Any(feature => feature.FeatureType == type);
        }

        public bool HasTypedFeature<TCameraFeature>(CameraFeatureType<TCameraFeature> type) where TCameraFeature : class, ICameraFeature
        {
            return GetFeature(type) != null;
        }

        /// <summary>
        /// The imaging property of the given type, or null when the camera has none.
        /// </summary>
        public IImagingProperty GetProperty(ImagingPropertyType type)
        {
            return Properties.FirstOrDefault(property => property.ImagingPropertyType == type);
        }

        public TImagingProperty GetProperty<TImagingProperty>(ImagingPropertyType<TImagingProperty> type) where TImagingProperty : class, IImagingProperty
        {
            return GetProperty((ImagingPropertyType)type) as TImagingProperty;
        }

        public bool HasProperty(ImagingPropertyType type)
        {
            return Properties.Any(property => property.ImagingPropertyType == type);
        }

        public bool HasTypedProperty<T>(ImagingPropertyType<T> type) where T : class, IImagingProperty
        {
            return GetProperty(type) != null;
        }
    }
}
