/*
 * Adapts driver-side proxy objects to the vision property and capture-parameter interfaces, so
 * callers read camera settings and calibration data without handling the proxy types. The imaging
 * property classes all derive from ImagingPropertyBase, which stores the general property proxy.
 * The simple ones call a typed accessor on that proxy on every read. The spatial-imaging ones
 * build a contract wrapper from the proxy's contract property once, in the constructor, and
 * forward their getters to it. Enum values cross between proxy and interface enums through private
 * MappingTable subclasses whose Fill methods register the pairs, while the capture-parameter
 * classes stand alone and forward reads and writes straight to an ICaptureParameterProxy.
 */
using System;
using System.Linq;
using Brimeto.ContractsProxy.Bridge;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.Interfaces.Vision.CaptureParameter;
using Brimeto.Brasatec.DriverProxy.Vision.Wrapper;
using Brimeto.Brasatec.Interfaces.Vision.Property;
using Brimeto.Brasatec.Interfaces.Vision.Image;
using Brimeto.Contracts.SpatialImaging;
using Brimeto.Contracts;

namespace CameraFeatures
{
    /// <summary>
    /// Exposes the flip state of an image property; the value is fetched from the proxy on every
    /// read rather than stored in this object, so it reflects whatever the proxy reports at that
    /// moment.
    /// </summary>
    internal class ImageFlipProperty : ImagingPropertyBase, Brimeto.Brasatec.Interfaces.Vision.Property.IImagePropertyFlip, Brimeto.Brasatec.Interfaces.Vision.Property.IImagingProperty
    {
        /// <summary>
        /// Pairs the interface FlipType with the proxy FlipTypeProxy; the getter below names
        /// FlipTypeMap as the first type argument of MappingTable to select these entries, and only
        /// the two pairs added in Fill are registered here.
        /// </summary>
        private class FlipTypeMap : Brimeto.Brasatec.DriverCommon.MappingTable<FlipTypeMap,Brimeto.Brasatec.Interfaces.Vision.Image.FlipType,Brimeto.Brasatec.DriverProxy.Vision.Wrapper.FlipTypeProxy>
        {
            protected override void Fill()
            {
                // Each Add takes the interface value first and the proxy value second;
                // MapValueToKey in the FlipType getter goes from the second back to the first, so
                // the argument order here decides the direction of the lookup.
                base.Add(Brimeto.Brasatec.Interfaces.Vision.Image.FlipType.FT_HorizontalAndVertical, Brimeto.Brasatec.DriverProxy.Vision.Wrapper.FlipTypeProxy.FT_HorizontalAndVertical);
                base.Add(Brimeto.Brasatec.Interfaces.Vision.Image.FlipType.FT_NotFlipped, Brimeto.Brasatec.DriverProxy.Vision.Wrapper.FlipTypeProxy.FT_NotFlipped);
            }
        }

        /// <summary>
        /// The general property proxy is handed to the base class, which keeps it as ProxyObject
        /// for the typed accessor call in the getter.
        /// </summary>
        public ImageFlipProperty(Brimeto.Brasatec.DriverProxy.Vision.Wrapper.IImagingPropertyProxy proxy)
            : base(proxy)
        {
        }

        public Brimeto.Brasatec.Interfaces.Vision.Image.FlipType FlipType
        {
            // Reads the proxy enum through getImagePropertyFlip and converts it to the interface
            // enum; for example a proxy reporting FlipTypeProxy.FT_NotFlipped yields
            // FlipType.FT_NotFlipped through the pair registered in Fill.
            get { return Brimeto.Brasatec.DriverCommon.MappingTable<FlipTypeMap,Brimeto.Brasatec.Interfaces.Vision.Image.FlipType,Brimeto.Brasatec.DriverProxy.Vision.Wrapper.FlipTypeProxy>.Map.MapValueToKey(ProxyObject.getImagePropertyFlip().getFlipType()); }
        }
    }

    /// <summary>
    /// Digital zoom step of an image property, read live from the proxy on each access.
    /// </summary>
    internal class DigitalZoomStepProperty : ImagingPropertyBase, Brimeto.Brasatec.Interfaces.Vision.Property.IImagePropertyDigitalZoomStep, Brimeto.Brasatec.Interfaces.Vision.Property.IImagingProperty
    {
        public DigitalZoomStepProperty(Brimeto.Brasatec.DriverProxy.Vision.Wrapper.IImagingPropertyProxy proxy)
            : base(proxy)
        {
        }

        public int ZoomStep
        {
            // The int is returned as the proxy reports it, with no conversion, clamping or range
            // check in this class.
            get { return ProxyObject.getImagePropertyDigitalZoomStep().getZoomStep(); }
        }
    }

    /// <summary>
    /// Optical zoom step of an image property, read live from the proxy the same way as the digital
    /// step but through the optical accessor.
    /// </summary>
    internal class OpticalZoomStepProperty : ImagingPropertyBase, Brimeto.Brasatec.Interfaces.Vision.Property.IImagePropertyOpticalZoomStep, Brimeto.Brasatec.Interfaces.Vision.Property.IImagingProperty
    {
        public OpticalZoomStepProperty(Brimeto.Brasatec.DriverProxy.Vision.Wrapper.IImagingPropertyProxy proxy)
            : base(proxy)
        {
        }

        public int ZoomStep
        {
            get { return ProxyObject.getImagePropertyOpticalZoomStep().getZoomStep(); }
        }
    }

    /// <summary>
    /// Slope distance of an image property, read as a double straight from the proxy on each
    /// access.
    /// </summary>
    internal class SlopeDistanceProperty : ImagingPropertyBase, Brimeto.Brasatec.Interfaces.Vision.Property.IImagePropertySlopeDistance, Brimeto.Brasatec.Interfaces.Vision.Property.IImagingProperty
    {
        /// <summary>
        /// The slope distance proxy is passed where the base expects an IImagingPropertyProxy, so
        /// this constructor compiles only while that typed proxy converts to the general one; the
        /// getter still goes through ProxyObject.getImagePropertySlopeDistance rather than keeping
        /// the typed parameter.
        /// </summary>
        public SlopeDistanceProperty(Brimeto.Brasatec.DriverProxy.Vision.Wrapper.IImagePropertySlopeDistanceProxy proxy)
            : base(proxy)
        {
        }

        public double SlopeDistance
        {
            get { return ProxyObject.getImagePropertySlopeDistance().getSlopeDistance(); }
        }
    }

    /// <summary>
    /// Common base for the imaging property adapters: it owns the proxy reference, derives
    /// ImagingPropertyType from it, and supplies the UpdateFromProxy hook that wrapping subclasses
    /// extend.
    /// </summary>
    internal abstract class ImagingPropertyBase : Brimeto.Brasatec.Interfaces.Vision.Property.IImagingProperty, Brimeto.Brasatec.DriverProxy.Common.Bridge.IProxyObjectHolder<Brimeto.Brasatec.DriverProxy.Vision.Wrapper.IImagingPropertyProxy>
    {
        /// <summary>
        /// Backing field for ProxyObject; it is written only through the private setter.
        /// </summary>
        private Brimeto.Brasatec.DriverProxy.Vision.Wrapper.IImagingPropertyProxy proxyObject;

        protected ImagingPropertyBase(Brimeto.Brasatec.DriverProxy.Vision.Wrapper.IImagingPropertyProxy proxy)
        {
            // Assigned through the private setter, which nothing outside this constructor calls,
            // so each instance stays bound to the one proxy it was built with for its lifetime.
            this.ProxyObject = proxy;
        }

        public Brimeto.Brasatec.DriverProxy.Vision.Wrapper.IImagingPropertyProxy ProxyObject
        {
            get { return proxyObject; }
            private set { proxyObject = value; }
        }

        #region IPropertyInterface Members

        public virtual Brimeto.Brasatec.Interfaces.Vision.Property.ImagingPropertyType ImagingPropertyType
        {
            get
            {
                // Asks the proxy for its type on every read and maps the proxy enum back to the
                // interface enum with ImagingPropertyTypeMap, so the answer is not cached in the
                // adapter.
                return MappingTable<ImagingPropertyTypeMap, Brimeto.Brasatec.Interfaces.Vision.Property.ImagingPropertyType, Brimeto.Brasatec.DriverProxy.Vision.Wrapper.ImagingPropertyTypeProxy>.Map.MapValueToKey(this.ProxyObject.getImagingPropertyType());
            }
        }

        #endregion

        /// <summary>
        /// Table keyed by the interface ImagingPropertyType with ImagingPropertyTypeProxy values;
        /// nesting it in the base lets the ImagingPropertyType getter use one mapping for every
        /// subclass.
        /// </summary>
        internal class ImagingPropertyTypeMap : MappingTable<ImagingPropertyTypeMap, Brimeto.Brasatec.Interfaces.Vision.Property.ImagingPropertyType, ImagingPropertyTypeProxy> {}

        /// <summary>
        /// Empty by default; subclasses that wrap a contract object override it to call this first
        /// and then refresh their wrapper, while the other subclasses inherit this no-op.
        /// </summary>
        public virtual void UpdateFromProxy() {}
    }

    /// <summary>
    /// Camera specification property; it also implements the spatial-imaging contract interfaces by
    /// forwarding to a CameraProperty built from the proxy's contract property.
    /// </summary>
    internal class CameraSpecsProperty : ImagingPropertyBase, Brimeto.Brasatec.Interfaces.Vision.Property.IImagePropertyCameraSpecs, Brimeto.Brasatec.Interfaces.Vision.Property.IImagingProperty, Brimeto.Contracts.SpatialImaging.ICameraProperty, Brimeto.Contracts.SpatialImaging.IOptionalSpatialImagingProperty, Brimeto.Contracts.SpatialImaging.ISpatialImagingProperty
    {
        /// <summary>
        /// Built once in the constructor and never replaced; PixelSize reads go to this object.
        /// </summary>
        private readonly CameraProperty cameraProperty;
        
        public CameraSpecsProperty(Brimeto.Brasatec.DriverProxy.Vision.Wrapper.IImagePropertyCameraSpecsProxy proxy)
            : base(proxy)
        {
            // getContractProperty is called only here, so later reads use this wrapper, and
            // UpdateFromProxy is the path that asks it to refresh.
            this.cameraProperty = new CameraProperty(proxy.getContractProperty());
        }

        #region CameraProperty

        /// <summary>
        /// Width of the pixels of the sensor in mm.
        /// </summary>
        public double PixelSize { get { return cameraProperty.PixelSize; } }
        #endregion

        /// <inheritdoc />
        public override void UpdateFromProxy()
        {
            // The base call comes first so any refresh added to ImagingPropertyBase runs before
            // the wrapper's own update.
            base.UpdateFromProxy();
            // Refreshes the wrapped camera contract object so PixelSize reflects the proxy's
            // current data.
            cameraProperty.UpdateFromProxy();
        }
    }

    /// <summary>
    /// Camera pose relative to the telescope; all getters forward to an
    /// ExtrinsicCameraRelativeToTelescopeProperty, and this class does not override
    /// UpdateFromProxy, so calling it reaches only the empty base method and not the wrapped
    /// object.
    /// </summary>
    internal class CameraRelativeToTelescopeProperty : ImagingPropertyBase, Brimeto.Brasatec.Interfaces.Vision.Property.IImagePropertyExtrinsicCameraRelativeToTelescope, Brimeto.Brasatec.Interfaces.Vision.Property.IImagingProperty, Brimeto.Contracts.SpatialImaging.IExtrinsicCameraRelativeToTelescopeProperty, Brimeto.Contracts.SpatialImaging.ISpatialImagingProperty
    {
        /// <summary>
        /// Created once from the proxy's contract property; every position, rotation and tracker
        /// offset getter below reads from it.
        /// </summary>
        private readonly ExtrinsicCameraRelativeToTelescopeProperty cameraRelativeToTelescope;
        
        public CameraRelativeToTelescopeProperty(Brimeto.Brasatec.DriverProxy.Vision.Wrapper.IImagePropertyExtrinsicCameraRelativeToTelescopeProxy proxy)
            : base(proxy)
        {
            // The typed extrinsic proxy goes to the base as the general property proxy and also
            // supplies the contract property that the wrapper is built from.
            this.cameraRelativeToTelescope = new ExtrinsicCameraRelativeToTelescopeProperty(proxy.getContractProperty());
        }

        #region ExtrinsicCameraRelativeToTelescopeProperty
        /// <summary>
        /// The X position of the camera sensor’s positional origin.
        /// </summary>
        public double CameraPositionX { get { return cameraRelativeToTelescope.CameraPositionX; } }

        /// <summary>
        /// The Y position of the camera sensor’s positional origin.
        /// </summary>
        public double CameraPositionY { get { return cameraRelativeToTelescope.CameraPositionY; } }

        /// <summary>
        /// The Z position of the camera sensor’s positional origin.
        /// </summary>
        public double CameraPositionZ { get { return cameraRelativeToTelescope.CameraPositionZ; } }

        /// <summary>
        /// The rotation of the camera relative to the telescope’s X axis.
        /// </summary>
        public double CameraRotationX { get { return cameraRelativeToTelescope.CameraRotationX; } }

        /// <summary>
        /// The rotation of the camera relative to the telescope’s Y axis.
        /// </summary>
        public double CameraRotationY { get { return cameraRelativeToTelescope.CameraRotationY; } }

        /// <summary>
        /// The rotation of the camera relative to the telescope’s Z axis.
        /// </summary>
        public double CameraRotationZ { get { return cameraRelativeToTelescope.CameraRotationZ; } }

        /// <summary>
        /// The X position of the horizontal tracker rotational origin.
        /// </summary>
        public double HorizontalTrackerOffset { get { return cameraRelativeToTelescope.HorizontalTrackerOffset; } }

        /// <summary>
        /// The Z position of the vertical tracker rotational origin.
        /// </summary>
        public double VerticalTrackerOffset { get { return cameraRelativeToTelescope.VerticalTrackerOffset; } }
        #endregion
    }

    /// <summary>
    /// Telescope pose relative to the instrument; getters forward to an
    /// ExtrinsicTelescopeRelativeToInstrumentProperty, and like the camera-to-telescope adapter it
    /// keeps the inherited empty UpdateFromProxy.
    /// </summary>
    internal class TelescopeRelativeToInstrumentProperty : ImagingPropertyBase, Brimeto.Brasatec.Interfaces.Vision.Property.IImagePropertyExtrinsicTelescopeRelativeToInstrument, Brimeto.Brasatec.Interfaces.Vision.Property.IImagingProperty, Brimeto.Contracts.SpatialImaging.IExtrinsicTelescopeRelativeToInstrumentProperty, Brimeto.Contracts.SpatialImaging.IOptionalSpatialImagingProperty, Brimeto.Contracts.SpatialImaging.ISpatialImagingProperty
    {
        /// <summary>
        /// Holds the contract wrapper that answers the position, rotation and trunnion getters.
        /// </summary>
        private readonly ExtrinsicTelescopeRelativeToInstrumentProperty telescopeRelativeToInstrument;
        
        public TelescopeRelativeToInstrumentProperty(Brimeto.Brasatec.DriverProxy.Vision.Wrapper.IImagePropertyExtrinsicTelescopeRelativeToInstrumentProxy proxy)
            : base(proxy)
        {
            // getContractProperty is called once here; the wrapper built from it serves every
            // later read.
            this.telescopeRelativeToInstrument = new ExtrinsicTelescopeRelativeToInstrumentProperty(proxy.getContractProperty());
        }

        #region ExtrinsicTelescopeRelativeToInstrumentProperty
        /// <summary>
        /// The X horizontal reference of the tracker position. For a total station, 
        /// this value is typically 0.
        /// </summary>
        public double PositionX { get { return telescopeRelativeToInstrument.PositionX; } }

        /// <summary>
        /// The Y horizontal reference of the tracker position.
        /// </summary>
        public double PositionY { get { return telescopeRelativeToInstrument.PositionY; } }

        /// <summary>
        /// The Z horizontal reference of the tracker position.
        /// </summary>
        public double PositionZ { get { return telescopeRelativeToInstrument.PositionZ; } }

        /// <summary>
        /// The rotation of the instrument relative to the
        /// tracker’s reference frame along the X axis.
        /// </summary>
        public double RotationX { get { return telescopeRelativeToInstrument.RotationX; } }

        /// <summary>
        /// The rotation of the instrument relative to the
        /// tracker’s reference frame along the Y axis.
        /// </summary>
        public double RotationY { get { return telescopeRelativeToInstrument.RotationY; } }

        /// <summary>
        /// The rotation of the instrument relative to the
        /// tracker’s reference frame along the Z axis.
        /// </summary>
        public double RotationZ { get { return telescopeRelativeToInstrument.RotationZ; } }

        /// <summary>
        /// The Z height of the telescope relative to the horizontal axis.
        /// </summary>
        public double Trunnion { get { return telescopeRelativeToInstrument.Trunnion; } }
        #endregion
    }

    /// <summary>
    /// Intrinsic camera model in pixels (image size, principal distance and principal point);
    /// values come from an IntrinsicProperty wrapper that UpdateFromProxy refreshes.
    /// </summary>
    internal class IntrinsicPropertyAdapter : ImagingPropertyBase, Brimeto.Brasatec.Interfaces.Vision.Property.IImagePropertyIntrinsic, Brimeto.Brasatec.Interfaces.Vision.Property.IImagingProperty, Brimeto.Contracts.SpatialImaging.IIntrinsicProperty, Brimeto.Contracts.SpatialImaging.ISpatialImagingProperty
    {
        /// <summary>
        /// Created in the constructor from the proxy's contract property and reused for every
        /// getter.
        /// </summary>
        private readonly IntrinsicProperty intrinsicProperty;
        
        public IntrinsicPropertyAdapter(Brimeto.Brasatec.DriverProxy.Vision.Wrapper.IImagePropertyIntrinsicProxy proxy)
            : base(proxy)
        {
            // Built from the typed intrinsic proxy, which is also passed to the base as the
            // general property proxy.
            this.intrinsicProperty = new IntrinsicProperty(proxy.getContractProperty());
        }

        #region IntrinsicProperty
        /// <summary>
        /// The width of the image in pixels.
        /// </summary>
        public int WidthInPixel { get { return intrinsicProperty.WidthInPixel; } }

        /// <summary>
        /// The height of the image in pixels.
        /// </summary>
        public int HeightInPixel { get { return intrinsicProperty.HeightInPixel; } }

        /// <summary>
        /// The distance from the middle of the lens to the middle
        /// of the sensor in pixels.
        /// </summary>
        public double PrincipalDistanceInPixel { get { return intrinsicProperty.PrincipalDistanceInPixel; } }

        /// <summary>
        /// The X position of the lens center relative to the center of the
        /// sensor in pixels.
        /// </summary>
        public double PrincipalPointColumnInPixel { get { return intrinsicProperty.PrincipalPointColumnInPixel; } }

        /// <summary>
        /// The Y position of the lens center relative to the center of the
        /// sensor in pixels.
        /// </summary>
        public double PrincipalPointRowInPixel { get { return intrinsicProperty.PrincipalPointRowInPixel; } }
        #endregion

        /// <inheritdoc />
        public override void UpdateFromProxy()
        {
            // Runs the base hook before refreshing the wrapper, matching the order used by the
            // other wrapping adapters.
            base.UpdateFromProxy();
            // Updates the wrapped intrinsic object so the width, height and principal values track
            // the proxy.
            intrinsicProperty.UpdateFromProxy();
        }
    }

    /// <summary>
    /// Lens distortion model: lens type plus symmetric radial and asymmetric tangential parameters,
    /// all forwarded to an IntrinsicDistortionProperty wrapper.
    /// </summary>
    internal class IntrinsicDistortionPropertyAdapter : ImagingPropertyBase, Brimeto.Brasatec.Interfaces.Vision.Property.IImagePropertyIntrinsicDistortion, Brimeto.Brasatec.Interfaces.Vision.Property.IImagingProperty, Brimeto.Contracts.SpatialImaging.IIntrinsicDistortionProperty, Brimeto.Contracts.SpatialImaging.IOptionalSpatialImagingProperty, Brimeto.Contracts.SpatialImaging.ISpatialImagingProperty
    {
        /// <summary>
        /// Single wrapper instance serving every distortion getter; it is refreshed by
        /// UpdateFromProxy.
        /// </summary>
        private readonly IntrinsicDistortionProperty distortionProperty;
        
        public IntrinsicDistortionPropertyAdapter(Brimeto.Brasatec.DriverProxy.Vision.Wrapper.IImagePropertyIntrinsicDistortionProxy proxy)
            : base(proxy)
        {
            // The contract property is fetched once here; the later distortion reads do not call
            // the proxy directly.
            this.distortionProperty = new IntrinsicDistortionProperty(proxy.getContractProperty());
        }

        #region IntrinsicDistortionProperty
        /// <summary>
        /// Describes the general class of lens used.
        /// </summary>
        public Brimeto.Contracts.SpatialImaging.LensType Lens { get { return distortionProperty.Lens; } }

        /// <summary>
        /// The radial distortion at the center of the lens.
        /// </summary>
        public double AngularMagnification { get { return distortionProperty.AngularMagnification; } }

        /// <summary>
        /// Symmetric radial distortion parameter C2.
        /// </summary>
        public double Symmetric2 { get { return distortionProperty.Symmetric2; } }

        /// <summary>
        /// Symmetric radial distortion parameter C4.
        /// </summary>
        public double Symmetric4 { get { return distortionProperty.Symmetric4; } }

        /// <summary>
        /// Symmetric radial distortion parameter C6.
        /// </summary>
        public double Symmetric6 { get { return distortionProperty.Symmetric6; } }

        /// <summary>
        /// Symmetric radial distortion parameter C8.
        /// </summary>
        public double Symmetric8 { get { return distortionProperty.Symmetric8; } }

        /// <summary>
        /// Asymmetric distortion parameter P1 (Tangential along row axis)
        /// </summary>
        public double AsymmetricRow { get { return distortionProperty.AsymmetricRow; } }

        /// <summary>
        /// Asymmetric distortion parameter P2 (Tangential along column axis)
        /// </summary>
        public double AsymmetricCol { get { return distortionProperty.AsymmetricCol; } }
        #endregion

        /// <inheritdoc />
        public override void UpdateFromProxy()
        {
            // Base hook first, then the distortion wrapper, in the same order as the other
            // wrapping adapters.
            base.UpdateFromProxy();
            // Pulls the current distortion values into the wrapper so the getters above reflect
            // the proxy.
            distortionProperty.UpdateFromProxy();
        }
    }

    /// <summary>
    /// Image geometry: full image size plus the source rectangle after padding is removed,
    /// forwarded to an ImageProperty wrapper.
    /// </summary>
    internal class IntrinsicImageProperty : ImagingPropertyBase, Brimeto.Brasatec.Interfaces.Vision.Property.IImagePropertyIntrinsicImage, Brimeto.Brasatec.Interfaces.Vision.Property.IImagingProperty, Brimeto.Contracts.SpatialImaging.IImageProperty, Brimeto.Contracts.SpatialImaging.IOptionalSpatialImagingProperty, Brimeto.Contracts.SpatialImaging.ISpatialImagingProperty
    {
        /// <summary>
        /// Wrapper answering all six size and source-rectangle getters; it is refreshed by
        /// UpdateFromProxy.
        /// </summary>
        private readonly ImageProperty imageProperty;
        
        public IntrinsicImageProperty(Brimeto.Brasatec.DriverProxy.Vision.Wrapper.IImagePropertyIntrinsicImageProxy proxy)
            : base(proxy)
        {
            // getContractProperty is read once in the constructor to build the wrapper.
            this.imageProperty = new ImageProperty(proxy.getContractProperty());
        }

        #region ImageProperty
        /// <summary>
        /// The image width in pixels.
        /// </summary>
        public int ImageWidth { get { return imageProperty.ImageWidth; } }

        /// <summary>
        /// The image height in pixels.
        /// </summary>
        public int ImageHeight { get { return imageProperty.ImageHeight; } }

        /// <summary>
        /// The X origin of an image after removing padding.
        /// </summary>
        public int SourceColumnInPixel { get { return imageProperty.SourceColumnInPixel; } }

        /// <summary>
        /// The Y origin of an image after removing padding.
        /// </summary>
        public int SourceRowInPixel { get { return imageProperty.SourceRowInPixel; } }

        /// <summary>
        /// The width of an image after removing padding.
        /// </summary>
        public int SourceWidthInPixel { get { return imageProperty.SourceWidthInPixel; } }

        /// <summary>
        /// The height of an image after removing padding.
        /// </summary>
        public int SourceHeightInPixel { get { return imageProperty.SourceHeightInPixel; } }
        #endregion

        /// <inheritdoc />
        public override void UpdateFromProxy()
        {
            // Base hook runs before the wrapper refresh, in the same order as the other wrapping
            // adapters.
            base.UpdateFromProxy();
            // Refreshes the wrapped image property so the width, height and source rectangle
            // follow the proxy.
            imageProperty.UpdateFromProxy();
        }
    }

    /// <summary>
    /// White balance mode of an image property, converted from the proxy enum on each read.
    /// </summary>
    internal class WhiteBalanceProperty : ImagingPropertyBase, Brimeto.Brasatec.Interfaces.Vision.Property.IImagePropertyWhiteBalance, Brimeto.Brasatec.Interfaces.Vision.Property.IImagingProperty
    {
        /// <summary>
        /// Keeps the typed white balance proxy, because the base stores the proxy only as the
        /// general IImagingPropertyProxy; this lets the getter call getWhiteBalanceType directly
        /// instead of going through a typed accessor on ProxyObject.
        /// </summary>
        private readonly Brimeto.Brasatec.DriverProxy.Vision.Wrapper.IImagePropertyWhiteBalanceProxy whiteBalanceProxy;
        
        /// <summary>
        /// Pairs each interface WhiteBalanceType with its proxy counterpart; only the five pairs
        /// added in Fill are registered.
        /// </summary>
        private class WhiteBalanceTypeMap : MappingTable<WhiteBalanceTypeMap,Brimeto.Brasatec.Interfaces.Vision.Image.WhiteBalanceType,Brimeto.Brasatec.DriverProxy.Vision.Wrapper.WhiteBalanceTypeProxy>
        {
            protected override void Fill()
            {
                // Interface value first, proxy value second, so MapValueToKey in the getter turns
                // a proxy value into the matching interface value.
                base.Add(Brimeto.Brasatec.Interfaces.Vision.Image.WhiteBalanceType.WBT_Automatic, Brimeto.Brasatec.DriverProxy.Vision.Wrapper.WhiteBalanceTypeProxy.WBT_Automatic);
                base.Add(Brimeto.Brasatec.Interfaces.Vision.Image.WhiteBalanceType.WBT_Daylight, Brimeto.Brasatec.DriverProxy.Vision.Wrapper.WhiteBalanceTypeProxy.WBT_Daylight);
                base.Add(Brimeto.Brasatec.Interfaces.Vision.Image.WhiteBalanceType.WBT_Cloudy, Brimeto.Brasatec.DriverProxy.Vision.Wrapper.WhiteBalanceTypeProxy.WBT_Cloudy);
                base.Add(Brimeto.Brasatec.Interfaces.Vision.Image.WhiteBalanceType.WBT_LightBulb, Brimeto.Brasatec.DriverProxy.Vision.Wrapper.WhiteBalanceTypeProxy.WBT_LightBulb);
                base.Add(Brimeto.Brasatec.Interfaces.Vision.Image.WhiteBalanceType.WBT_Neon, Brimeto.Brasatec.DriverProxy.Vision.Wrapper.WhiteBalanceTypeProxy.WBT_Neon);
            }
        }

        public WhiteBalanceProperty(Brimeto.Brasatec.DriverProxy.Vision.Wrapper.IImagePropertyWhiteBalanceProxy proxy)
            : base(proxy)
        {
            // The same proxy object is held twice: by the base as ProxyObject and here with its
            // typed interface.
            this.whiteBalanceProxy = proxy;
        }
        
        public Brimeto.Brasatec.Interfaces.Vision.Image.WhiteBalanceType WhiteBalanceType
        {
            // Reads the current mode from the typed proxy and maps it back; for example
            // WhiteBalanceTypeProxy.WBT_Cloudy becomes WhiteBalanceType.WBT_Cloudy through the
            // third pair in Fill.
            get { return MappingTable<WhiteBalanceTypeMap,Brimeto.Brasatec.Interfaces.Vision.Image.WhiteBalanceType,Brimeto.Brasatec.DriverProxy.Vision.Wrapper.WhiteBalanceTypeProxy>.Map.MapValueToKey(whiteBalanceProxy.getWhiteBalanceType()); }
        }
    }

    /// <summary>
    /// Brightness capture parameter; it does not derive from ImagingPropertyBase, stores its own
    /// proxy, and forwards every read and write to the proxy's brightness accessor.
    /// </summary>
    internal class BrightnessCaptureParameter : Brimeto.Brasatec.Interfaces.Vision.CaptureParameter.ICaptureParameterBrightness, Brimeto.Brasatec.Interfaces.Vision.CaptureParameter.IGeneralCaptureParameter, Brimeto.Brasatec.Interfaces.Vision.CaptureParameter.IImageCaptureParameter, Brimeto.Brasatec.Interfaces.Vision.CaptureParameter.ICaptureParameter, Brimeto.Brasatec.Interfaces.Vision.CaptureParameter.IPanoramicCaptureParameter, Brimeto.Brasatec.Interfaces.Vision.CaptureParameter.IVideoCaptureParameter, Brimeto.Brasatec.DriverProxy.Common.Bridge.IProxyObjectHolder<Brimeto.Brasatec.DriverProxy.Vision.Wrapper.ICaptureParameterProxy>
    {
        /// <summary>
        /// Set once by the constructor and exposed through the read-only ProxyObject property.
        /// </summary>
        private readonly Brimeto.Brasatec.DriverProxy.Vision.Wrapper.ICaptureParameterProxy proxyObject;

        public BrightnessCaptureParameter(Brimeto.Brasatec.DriverProxy.Vision.Wrapper.ICaptureParameterProxy proxy)
        {
            this.proxyObject = proxy;
        }

        public Brimeto.Brasatec.Interfaces.Vision.CaptureParameter.CaptureParameterType Type
        {
            // The type is a constant here rather than being asked of the proxy.
            get { return Brimeto.Brasatec.Interfaces.Vision.CaptureParameter.CaptureParameterType.CPT_Brightness; }
        }

        /// <summary>
        /// Both limits are read from the proxy each time they are accessed, so they can differ
        /// between reads if the proxy's values change.
        /// </summary>
        public int MinBrightness { get { return ProxyObject.getCaptureParameterBrightness().getMinBrightness(); } }

        public int MaxBrightness { get { return ProxyObject.getCaptureParameterBrightness().getMaxBrightness(); } }

        /// <summary>
        /// Reads and writes go straight through to the proxy; the setter passes the value on
        /// without comparing it to MinBrightness or MaxBrightness.
        /// </summary>
        public int Brightness
        {
            set
            {
                ProxyObject.getCaptureParameterBrightness().setBrightness(value);
            }
            get
            {
                return ProxyObject.getCaptureParameterBrightness().getBrightness();
            }
        }


        /// <summary>
        /// Satisfies IProxyObjectHolder so code outside this class can get at the underlying
        /// capture-parameter proxy.
        /// </summary>
        public Brimeto.Brasatec.DriverProxy.Vision.Wrapper.ICaptureParameterProxy ProxyObject
        {
            get { return proxyObject; }
        }

        /// <summary>
        /// Empty, since no values are held locally: every property already reads the proxy
        /// directly.
        /// </summary>
        public void UpdateFromProxy()
        {
        }
    }

    /// <summary>
    /// Brightness reference window capture parameter: a window described by its normalized centre
    /// column, centre row and size, each read from and written to the proxy on access.
    /// </summary>
    internal class BrightnessReferenceWindowCaptureParameter : Brimeto.Brasatec.Interfaces.Vision.CaptureParameter.ICaptureParameterBrightnessReferenceWindow, Brimeto.Brasatec.Interfaces.Vision.CaptureParameter.IGeneralCaptureParameter, Brimeto.Brasatec.Interfaces.Vision.CaptureParameter.IImageCaptureParameter, Brimeto.Brasatec.Interfaces.Vision.CaptureParameter.ICaptureParameter, Brimeto.Brasatec.Interfaces.Vision.CaptureParameter.IPanoramicCaptureParameter, Brimeto.Brasatec.Interfaces.Vision.CaptureParameter.IVideoCaptureParameter, Brimeto.Brasatec.DriverProxy.Common.Bridge.IProxyObjectHolder<Brimeto.Brasatec.DriverProxy.Vision.Wrapper.ICaptureParameterProxy>
    {
        /// <summary>
        /// Assigned once in the constructor; all three window properties go through it.
        /// </summary>
        private readonly Brimeto.Brasatec.DriverProxy.Vision.Wrapper.ICaptureParameterProxy proxyObject;

        public BrightnessReferenceWindowCaptureParameter(Brimeto.Brasatec.DriverProxy.Vision.Wrapper.ICaptureParameterProxy proxy)
        {
            this.proxyObject = proxy;
        }

        public Brimeto.Brasatec.Interfaces.Vision.CaptureParameter.CaptureParameterType Type
        {
            // Fixed type constant; it does not depend on the proxy.
            get { return Brimeto.Brasatec.Interfaces.Vision.CaptureParameter.CaptureParameterType.CPT_BrightnessReferenceWindow; }
        }

        /// <summary>
        /// Each setter writes one coordinate to the proxy on its own, so setting the column, row
        /// and size takes three separate proxy calls, and the values are passed without range
        /// checks here.
        /// </summary>
        public double NormalizedCenterColumn
        {
            set
            {
                ProxyObject.getCaptureParameterBrightnessReferenceWindow().setNormalizedCenterColumn(value);
            }
            get
            {
                return ProxyObject.getCaptureParameterBrightnessReferenceWindow().getNormalizedCenterColumn();
            }
        }

        public double NormalizedCenterRow
        {
            set
            {
                ProxyObject.getCaptureParameterBrightnessReferenceWindow().setNormalizedCenterRow(value);
            }
            get
            {
                return ProxyObject.getCaptureParameterBrightnessReferenceWindow().getNormalizedCenterRow();
            }
        }

        public double NormalizedWindowSize
        {
            set
            {
                ProxyObject.getCaptureParameterBrightnessReferenceWindow().setNormalizedWindowSize(value);
            }
            get
            {
                return ProxyObject.getCaptureParameterBrightnessReferenceWindow().getNormalizedWindowSize();
            }
        }

        public Brimeto.Brasatec.DriverProxy.Vision.Wrapper.ICaptureParameterProxy ProxyObject
        {
            get { return proxyObject; }
        }

        /// <summary>
        /// Empty, because the window values live only in the proxy and are read fresh on each
        /// access.
        /// </summary>
        public void UpdateFromProxy()
        {

        }
    }

    /// <summary>
    /// Dynamic range capture parameter; it converts between the interface and proxy DynamicRange
    /// enums in both directions on each access.
    /// </summary>
    internal class DynamicRangeCaptureParameter : Brimeto.Brasatec.Interfaces.Vision.CaptureParameter.ICaptureParameterDynamicRange, Brimeto.Brasatec.Interfaces.Vision.CaptureParameter.IImageCaptureParameter, Brimeto.Brasatec.Interfaces.Vision.CaptureParameter.ICaptureParameter, Brimeto.Brasatec.DriverProxy.Common.Bridge.IProxyObjectHolder<Brimeto.Brasatec.DriverProxy.Vision.Wrapper.ICaptureParameterProxy>
    {
        private readonly Brimeto.Brasatec.DriverProxy.Vision.Wrapper.ICaptureParameterProxy proxyObject;

        /// <summary>
        /// Two-entry table used by the setter with MapKeyToValue and by the getter with
        /// MapValueToKey.
        /// </summary>
        private class DynamicRangeMap : MappingTable<DynamicRangeMap, Brimeto.Brasatec.Interfaces.Vision.CaptureParameter.DynamicRange, Brimeto.Brasatec.DriverProxy.Vision.Wrapper.DynamicRangeProxy>
        {
            protected override void Fill()
            {
                // Interface value first, proxy value second: MapKeyToValue reads the table left to
                // right and MapValueToKey right to left.
                base.Add(Brimeto.Brasatec.Interfaces.Vision.CaptureParameter.DynamicRange.DR_HIGH, Brimeto.Brasatec.DriverProxy.Vision.Wrapper.DynamicRangeProxy.DR_HIGH);
                base.Add(Brimeto.Brasatec.Interfaces.Vision.CaptureParameter.DynamicRange.DR_LOW, Brimeto.Brasatec.DriverProxy.Vision.Wrapper.DynamicRangeProxy.DR_LOW);
            }
        }

        public DynamicRangeCaptureParameter(Brimeto.Brasatec.DriverProxy.Vision.Wrapper.ICaptureParameterProxy proxy)
        {
            // Stores the proxy used by the DynamicRange getter and setter.
            proxyObject = proxy;
        }

        public Brimeto.Brasatec.Interfaces.Vision.CaptureParameter.CaptureParameterType Type
        {
            get { return Brimeto.Brasatec.Interfaces.Vision.CaptureParameter.CaptureParameterType.CPT_DynamicRange; }
        }

        public Brimeto.Brasatec.Interfaces.Vision.CaptureParameter.DynamicRange DynamicRange
        {
            set
            {
                // Maps the interface value to the proxy enum before writing; setting
                // DynamicRange.DR_LOW sends DynamicRangeProxy.DR_LOW to the proxy.
                ProxyObject.getCaptureParameterDynamicRange().setDynamicRange(MappingTable<DynamicRangeMap, Brimeto.Brasatec.Interfaces.Vision.CaptureParameter.DynamicRange, Brimeto.Brasatec.DriverProxy.Vision.Wrapper.DynamicRangeProxy>.Map.MapKeyToValue(value));
            }
            get
            {
                // Reads the proxy's current value and maps it back, so a round trip through the
                // setter and getter returns the value that was set if the proxy keeps it.
                return MappingTable<DynamicRangeMap, Brimeto.Brasatec.Interfaces.Vision.CaptureParameter.DynamicRange, Brimeto.Brasatec.DriverProxy.Vision.Wrapper.DynamicRangeProxy>.Map.MapValueToKey(ProxyObject.getCaptureParameterDynamicRange().getDynamicRange());
            }
        }

        public Brimeto.Brasatec.DriverProxy.Vision.Wrapper.ICaptureParameterProxy ProxyObject
        {
            get { return proxyObject; }
        }

        /// <summary>
        /// Empty, since the dynamic range is never stored locally.
        /// </summary>
        public void UpdateFromProxy()
        {
        }
    }
}
