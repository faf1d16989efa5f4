using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.InteropServices;
using Brimeto.Brasatec.Interfaces.Vision.Image;
using Brimeto.Brasatec.Interfaces.Vision.Property;
#if INTEROP_COM_VISIBLE
using System.Runtime.InteropServices;
#endif

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Vision.Image
{
    /// <summary>
    /// The base class for passing images to the driver core.
    /// </summary>
#if INTEROP_COM_VISIBLE
    [ComVisible(true)]
#endif
    [Serializable]
    public abstract class ImagePropertyCaptureBase : IImagePropertyCapture
    {
        private readonly List<IImagingProperty> _cameraProperties = new List<IImagingProperty>();

        /// <summary>
        /// Create an ImageBase instance.
        /// </summary>
        /// <param name="cameraProperties">The camera image properties that are considered valid for the image.</param>
        protected ImagePropertyCaptureBase(IEnumerable<IImagingProperty> cameraProperties)
        {
            TimeStamp = DateTime.UtcNow;
            _cameraProperties.AddRange(cameraProperties.OfType<IImagingProperty>());
        }
    
        ///<summary>
        /// Add an imaging property.
        ///</summary>
        ///<param name="cameraImageProperty">The property to add.</param>
        protected void AddProperty(IImagingProperty cameraImageProperty)
        {
            _cameraProperties.Add(cameraImageProperty);
        }

        ///<summary>
        /// Remove an imaging property.
        ///</summary>
        ///<param name="cameraImageProperty">The property to remove.</param>
        protected void RemoveProperty(IImagingProperty cameraImageProperty)
        {
            _cameraProperties.Remove(cameraImageProperty);
        }

        /// The UTC time of the image creation.
        public DateTime TimeStamp { get; private set; }

        /// Returns when the image has an imaging property of the specified type.
        public bool HasProperty(ImagingPropertyType type)
        {
            return _cameraProperties.Any(p => p.ImagingPropertyType == type);
        }

        /// Returns when the image has an imaging property of the specified type.
        public bool HasProperty<TCameraImageProperty>(ImagingPropertyType<TCameraImageProperty> type) where TCameraImageProperty : IImagingProperty
        {
            return _cameraProperties.Any(p => p.ImagingPropertyType == type);
        }

        /// Returns an imaging property of the specified type.
        public IImagingProperty GetProperty(ImagingPropertyType type)
        {
            return _cameraProperties.SingleOrDefault(p => p.ImagingPropertyType == type);
        }

        /// Returns an imaging property of the specified type.
        public TCameraImageProperty GetProperty<TCameraImageProperty>(ImagingPropertyType<TCameraImageProperty> type) where TCameraImageProperty : class, IImagingProperty
        {
            return _cameraProperties.SingleOrDefault(p => p.ImagingPropertyType == type) as TCameraImageProperty;
        }

        /// Returns <see cref="Image.CaptureType.Other"/>.
        /// <remarks>Returns <see cref="Image.CaptureType.Image"/> if you derive <see cref="ImageCaptureBase"/>.</remarks>
        public virtual CaptureType CaptureType { get { return CaptureType.Other; } }
    }
}
