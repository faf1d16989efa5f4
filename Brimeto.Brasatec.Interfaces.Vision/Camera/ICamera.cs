using Brimeto.Brasatec;
using Brimeto.Brasatec.Connection;
using Brimeto.Brasatec.Interfaces.Vision.CaptureParameter;
using Brimeto.Brasatec.Interfaces.Vision.Property;
using System.Collections.Generic;
using System.Linq;

namespace Brimeto.Brasatec.Interfaces.Vision.Camera
{
    public interface ICamera
    {
        CameraInformation CameraInfo { get; }

        IEnumerable<ICaptureParameter> Parameter { get; set; }

        ICameraFeature GetFeature(CameraFeatureType type);

        TCameraFeature GetFeature<TCameraFeature>(CameraFeatureType<TCameraFeature> type) where TCameraFeature : class, ICameraFeature;

        IImagingProperty GetProperty(ImagingPropertyType type);

        TImagingProperty GetProperty<TImagingProperty>(ImagingPropertyType<TImagingProperty> type) where TImagingProperty : class, IImagingProperty;

        bool HasFeature(CameraFeatureType type);

        bool HasProperty(ImagingPropertyType type);

        bool HasTypedFeature<TCameraFeature>(CameraFeatureType<TCameraFeature> type) where TCameraFeature : class, ICameraFeature;

        bool HasTypedProperty<T>(ImagingPropertyType<T> type) where T : class, IImagingProperty;
    }
}
