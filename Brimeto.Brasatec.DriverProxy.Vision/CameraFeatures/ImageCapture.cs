using System;
using System.IO;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Vision.Wrapper;
using Brimeto.Brasatec.Interfaces.Vision.Image;
using Brimeto.Brasatec.Interfaces.Vision.Property;
using Brimeto.Brasatec.DriverCommon;

namespace CameraFeatures
{
    /// <summary>
    /// Class that wraps the object acting as the image capture
    /// </summary>
    internal class ImageCapture : IImageCapture, IImagePropertyCapture, IProxyObjectHolder<ICaptureProxy>
    {
        private DateTime? _timeStamp;
        private ICaptureProxy _proxyObject;

        /// <summary>
        /// Creates a new instance of ImageCapture
        /// </summary>
        /// <param name="proxy"></param>
        public ImageCapture(IImageCaptureProxy proxy)
        {
            ProxyObject = proxy;
        }

        /// <summary>
        /// Creates a new instance of ImageCapture from a capture proxy
        /// </summary>
        /// <param name="captureProxy"></param>
        public ImageCapture(ICaptureProxy captureProxy)
        {
            ProxyObject = captureProxy;
        }

        /// <summary>
        /// Returns the value as IImageCaptureProxy
        /// </summary>
        private IImageCaptureProxy _iImageCapture
        {
            get { return IImageCaptureProxy.getIImageCapture(ProxyObject); }
        }

        /// <summary>
        /// The CaptureType 
        /// </summary>
        public CaptureType CaptureType 
        {
            get { return MappingTable<CaptureTypeMap, CaptureType, CaptureTypeProxy>.Map.MapValueToKey(ProxyObject.getCaptureType()); }
        }

        /// <summary>
        /// The TimeStamp
        /// </summary>
        public DateTime TimeStamp
        {
            get
            {
                // Computed on first read and cached, so later reads return the same value even if
                // the driver's value changes.
                if (!_timeStamp.HasValue)
                {
                    // Driver timestamps are seconds since 1970-01-01; a value of 86400 gives
                    // 1970-01-02. The DateTime has unspecified kind, not UTC.
                    _timeStamp = new DateTime(1970, 1, 1).AddSeconds(_iImageCapture.getTimeStamp());
                }

                return _timeStamp.Value;
            }
        }

        /// <summary>
        /// Returns true if the image has the property;
        /// </summary>
        /// <param name="type">The type of property to lookup.</param>
        /// <returns>true if the image has the property; false otherwise</returns>
        public Boolean HasProperty(ImagingPropertyType type)
        {
            // The key check comes first so that a type with no driver equivalent returns false
            // instead of failing in MapKeyToValue.
            if (ImagingPropertyBase.ImagingPropertyTypeMap.Map.HasValueForKey(type) && _iImageCapture.hasProperty(ImagingPropertyBase.ImagingPropertyTypeMap.Map.MapKeyToValue(type)))
            {
                return true;
            }
            return false;
        }

        /// <summary>
        /// Returns true if the image has the property;
        /// </summary>
        /// <param name="type">The type of property to lookup.</param>
        /// <typeparam name="TImagingProperty"></typeparam>
        /// <returns>true if the image has the property; false otherwise</returns>
        public Boolean HasProperty<TImagingProperty>(ImagingPropertyType<TImagingProperty> type) where TImagingProperty : IImagingProperty
        {
            return HasProperty((ImagingPropertyType)type);
        }

        /// <summary>
        /// Returns the ImagingProperty requested if the image has the requested property.
        /// </summary>
        /// <param name="type">The type of the property to be returned</param>
        /// <returns>an object satisfying the IImagingProperty interface, null if this Image
        /// does not have the requested property.</returns>
        public IImagingProperty GetProperty(ImagingPropertyType type)
        {
            // Unlike HasProperty, the type is mapped without checking, so a type with no driver
            // equivalent reaches MapKeyToValue directly.
            IImagingPropertyProxy propertyProxy = _iImageCapture.getProperty(ImagingPropertyBase.ImagingPropertyTypeMap.Map.MapKeyToValue(type));
            // Each property type below needs its own downcast from the driver object; a type with
            // no branch here falls through and returns null.
            if (propertyProxy == null)
            {
                return null;
            }
            else if (type == ImagingPropertyType.CameraSpecs)
            {
                return new CameraSpecsProperty(IImagingPropertyProxy.getImagePropertyCameraSpecs(propertyProxy));
            }
            else if (type == ImagingPropertyType.Intrinsic)
            {
                return new IntrinsicPropertyAdapter(IImagingPropertyProxy.getImagePropertyIntrinsic(propertyProxy));
            }
            else if (type == ImagingPropertyType.IntrinsicImage)
            {

                return new IntrinsicImageProperty(IImagingPropertyProxy.getImagePropertyIntrinsicImage(propertyProxy));
            }
            else if (type == ImagingPropertyType.Distortion)
            {
                return new IntrinsicDistortionPropertyAdapter(IImagingPropertyProxy.getImagePropertyIntrinsicDistortion(propertyProxy));
            }
            else if (type == ImagingPropertyType.CameraRelativeToTelescope)
            {
                return new CameraRelativeToTelescopeProperty(IImagingPropertyProxy.getImagePropertyExtrinsicCameraRelativeToTelescope(propertyProxy));
            }
            else if (type == ImagingPropertyType.TelescopeRelativeToInstrument)
            {
                return new TelescopeRelativeToInstrumentProperty(IImagingPropertyProxy.getImagePropertyExtrinsicTelescopeRelativeToInstrument(propertyProxy));
            }
            else if(type == ImagingPropertyType.WhiteBalance)
            {
                return new WhiteBalanceProperty(IImagingPropertyProxy.getImagePropertyWhiteBalance(propertyProxy));
            }
            else if(type == ImagingPropertyType.Flip)
            {
                return new ImageFlipProperty(IImagingPropertyProxy.getImagePropertyFlip(propertyProxy));
            }
            else if (type == ImagingPropertyType.DigitalZoomStep)
            {
                return new DigitalZoomStepProperty(IImagingPropertyProxy.getImagePropertyDigitalZoomStep(propertyProxy));
            }
            else if(type == ImagingPropertyType.OpticalZoomStep)
            {
                return new OpticalZoomStepProperty(IImagingPropertyProxy.getImagePropertyOpticalZoomStep(propertyProxy));
            }
            else if(type == ImagingPropertyType.CameraID)
            {
                return new CameraIdProperty(IImagingPropertyProxy.getCameraImagePropertyCameraId(propertyProxy));
            }
            else if (type == ImagingPropertyType.Orientation)
            {
                return new OrientationProperty(IImagingPropertyProxy.getCameraImagePropertyOrientation(propertyProxy));
            }
            else if (type == ImagingPropertyType.EdmRelativeToTelescope)
            {
                return new EdmRelativeToTelescopeProperty(IImagingPropertyProxy.getImagePropertyExtrinsicEdmRelativeToTelescope(propertyProxy));
            }
            else if(type == ImagingPropertyType.SlopeDistance)
            {
                return new SlopeDistanceProperty(IImagingPropertyProxy.getImagePropertySlopeDistance(propertyProxy));
            }

            return null;
        }

        /// <summary>
        /// Returns the ImagingProperty requested if the image has the requested property.
        /// </summary>
        /// <param name="type">The type of the property to be returned</param>
        /// <typeparam name="TImagingProperty">The type of ImagingProperty to be returned</typeparam>
        /// <returns>an object satisfying the IImagingProperty interface, null if this Image
        /// does not have the requested property.</returns>
        public TImagingProperty GetProperty<TImagingProperty>(ImagingPropertyType<TImagingProperty> type) where TImagingProperty : class, IImagingProperty
        {
            // A plain cast: if the object built above is not a TImagingProperty, this throws
            // InvalidCastException; null passes through.
            return (TImagingProperty)GetProperty((ImagingPropertyType)type);
        }

        /// <summary>
        /// The Stream containing the Image
        /// </summary>
        public Stream Stream
        {
            get
            {
                // A length of zero or less means there is no image to copy, which is reported as
                // an error rather than an empty stream.
                int streamLength = _iImageCapture.getStreamLength();
                if (streamLength <= 0)
                {
                    throw new InvalidOperationException();
                }

                byte[] memoryBytes = new byte[streamLength];
                // The driver fills the buffer and returns the count written; a short copy is an
                // error rather than a truncated image.
                if (streamLength != _iImageCapture.getStream(memoryBytes))
                {
                    throw new InvalidOperationException();
                }

                // A new copy is fetched from the driver on every read, so each caller gets an
                // independent stream positioned at 0.
                return new MemoryStream(memoryBytes);
            }
        }

        /// <summary>
        /// The width of the image
        /// </summary>
        public Int32 Width
        {
            get { return _iImageCapture.getWidth(); }
        }

        /// <summary>
        /// The height of the Image
        /// </summary>
        public Int32 Height
        {
            get { return _iImageCapture.getHeight(); }
        }

        /// <summary>
        /// The <see cref="ImageFormatType"/> of the image
        /// </summary>
        public ImageFormatType Format
        {
            get { return ImageFormatMap.Map.MapValueToKey(_iImageCapture.getFormat()); }
        }

        /// <summary>
        /// The ICaptureProxy object that this object wraps
        /// </summary>
        public ICaptureProxy ProxyObject
        {
            get { return _proxyObject; }
            private set { _proxyObject = value; }
        }

        public void UpdateFromProxy()
        {
            
        }

        /// <summary>
        /// Holds the same pairs as ImageFormatAdapter.ImageFormatTypeMap; the two must be changed
        /// together.
        /// </summary>
        private class ImageFormatMap : MappingTable<ImageFormatMap, ImageFormatType, ImageFormatTypeProxy>
        {
            protected override void Fill()
            {
                Add(ImageFormatType.JPEG, ImageFormatTypeProxy.IFT_Jpeg);
                Add(ImageFormatType.BMP, ImageFormatTypeProxy.IFT_Bmp);
                Add(ImageFormatType.RGBA, ImageFormatTypeProxy.IFT_RgbaPixels32NoHeader);
                Add(ImageFormatType.TIFF, ImageFormatTypeProxy.IFT_RGB_Tiff);
                Add(ImageFormatType.RAW, ImageFormatTypeProxy.IFT_Raw);
                Add(ImageFormatType.H264, ImageFormatTypeProxy.IFT_H264);
            }
        }

        public class CaptureTypeMap : MappingTable<CaptureTypeMap, CaptureType, CaptureTypeProxy>
        {
            protected override void Fill()
            {
                Add(CaptureType.Image, CaptureTypeProxy.CT_Image);
            }
        }
    }
}
