// The contract-property side of the vision bridge: managed copies of the spatial imaging values
// that the native vision layer holds for a camera (the values are read from the native contract
// property that the wrapper's getContractProperty hands over, first on construction and again on
// UpdateFromProxy).

namespace Brimeto.ContractsProxy.Bridge
{
    using System;
    using System.Runtime.InteropServices;

    public class CameraProperty
    {
        private readonly HandleRef swigCPtr;
        private double pixelSize;

        public CameraProperty(IntPtr contractProperty)
        {
            this.swigCPtr = new HandleRef(this, contractProperty);
            this.UpdateFromProxy();
        }

        /// <summary>
        /// Reads the values again from the native contract property.
        /// </summary>
        public void UpdateFromProxy()
        {
            this.pixelSize = global::CameraFeatures.NativeMethods.CameraProperty_getPixelSize(this.swigCPtr);
            if (global::CameraFeatures.NativeMethods.ErrorState.Pending) throw global::CameraFeatures.NativeMethods.ErrorState.Retrieve();
        }

        public double PixelSize
        {
            get { return this.pixelSize; }
        }
    }
}

namespace Brimeto.ContractsProxy.Bridge
{
    using System;
    using System.Runtime.InteropServices;

    public class ImageProperty
    {
        private readonly HandleRef swigCPtr;
        private int imageHeight;
        private int imageWidth;
        private int sourceColumnInPixel;
        private int sourceHeightInPixel;
        private int sourceRowInPixel;
        private int sourceWidthInPixel;

        public ImageProperty(IntPtr contractProperty)
        {
            this.swigCPtr = new HandleRef(this, contractProperty);
            this.UpdateFromProxy();
        }

        /// <summary>
        /// Reads the values again from the native contract property.
        /// </summary>
        public void UpdateFromProxy()
        {
            this.imageHeight = global::CameraFeatures.NativeMethods.ImageProperty_getImageHeight(this.swigCPtr);
            this.imageWidth = global::CameraFeatures.NativeMethods.ImageProperty_getImageWidth(this.swigCPtr);
            this.sourceColumnInPixel = global::CameraFeatures.NativeMethods.ImageProperty_getSourceColumnInPixel(this.swigCPtr);
            this.sourceHeightInPixel = global::CameraFeatures.NativeMethods.ImageProperty_getSourceHeightInPixel(this.swigCPtr);
            this.sourceRowInPixel = global::CameraFeatures.NativeMethods.ImageProperty_getSourceRowInPixel(this.swigCPtr);
            this.sourceWidthInPixel = global::CameraFeatures.NativeMethods.ImageProperty_getSourceWidthInPixel(this.swigCPtr);
            if (global::CameraFeatures.NativeMethods.ErrorState.Pending) throw global::CameraFeatures.NativeMethods.ErrorState.Retrieve();
        }

        public int ImageHeight
        {
            get { return this.imageHeight; }
        }

        public int ImageWidth
        {
            get { return this.imageWidth; }
        }

        public int SourceColumnInPixel
        {
            get { return this.sourceColumnInPixel; }
        }

        public int SourceHeightInPixel
        {
            get { return this.sourceHeightInPixel; }
        }

        public int SourceRowInPixel
        {
            get { return this.sourceRowInPixel; }
        }

        public int SourceWidthInPixel
        {
            get { return this.sourceWidthInPixel; }
        }
    }
}

namespace Brimeto.ContractsProxy.Bridge
{
    using System;
    using System.Runtime.InteropServices;

    public class IntrinsicProperty
    {
        private readonly HandleRef swigCPtr;
        private int heightInPixel;
        private int widthInPixel;
        private double principalDistanceInPixel;
        private double principalPointColumnInPixel;
        private double principalPointRowInPixel;

        public IntrinsicProperty(IntPtr contractProperty)
        {
            this.swigCPtr = new HandleRef(this, contractProperty);
            this.UpdateFromProxy();
        }

        /// <summary>
        /// Reads the values again from the native contract property.
        /// </summary>
        public void UpdateFromProxy()
        {
            this.heightInPixel = global::CameraFeatures.NativeMethods.IntrinsicProperty_getHeightInPixel(this.swigCPtr);
            this.widthInPixel = global::CameraFeatures.NativeMethods.IntrinsicProperty_getWidthInPixel(this.swigCPtr);
            this.principalDistanceInPixel = global::CameraFeatures.NativeMethods.IntrinsicProperty_getPrincipalDistanceInPixel(this.swigCPtr);
            this.principalPointColumnInPixel = global::CameraFeatures.NativeMethods.IntrinsicProperty_getPrincipalPointColumnInPixel(this.swigCPtr);
            this.principalPointRowInPixel = global::CameraFeatures.NativeMethods.IntrinsicProperty_getPrincipalPointRowInPixel(this.swigCPtr);
            if (global::CameraFeatures.NativeMethods.ErrorState.Pending) throw global::CameraFeatures.NativeMethods.ErrorState.Retrieve();
        }

        public int HeightInPixel
        {
            get { return this.heightInPixel; }
        }

        public int WidthInPixel
        {
            get { return this.widthInPixel; }
        }

        public double PrincipalDistanceInPixel
        {
            get { return this.principalDistanceInPixel; }
        }

        public double PrincipalPointColumnInPixel
        {
            get { return this.principalPointColumnInPixel; }
        }

        public double PrincipalPointRowInPixel
        {
            get { return this.principalPointRowInPixel; }
        }
    }
}

namespace Brimeto.ContractsProxy.Bridge
{
    using System;
    using System.Runtime.InteropServices;

    public class IntrinsicDistortionProperty
    {
        private readonly HandleRef swigCPtr;
        private double angularMagnification;
        private double asymmetricCol;
        private double asymmetricRow;
        private Brimeto.Contracts.SpatialImaging.LensType lens;
        private double symmetric2;
        private double symmetric4;
        private double symmetric6;
        private double symmetric8;

        public IntrinsicDistortionProperty(IntPtr contractProperty)
        {
            this.swigCPtr = new HandleRef(this, contractProperty);
            this.UpdateFromProxy();
        }

        /// <summary>
        /// Reads the values again from the native contract property.
        /// </summary>
        public void UpdateFromProxy()
        {
            this.angularMagnification = global::CameraFeatures.NativeMethods.IntrinsicDistortionProperty_getAngularMagnification(this.swigCPtr);
            this.asymmetricCol = global::CameraFeatures.NativeMethods.IntrinsicDistortionProperty_getAsymmetricCol(this.swigCPtr);
            this.asymmetricRow = global::CameraFeatures.NativeMethods.IntrinsicDistortionProperty_getAsymmetricRow(this.swigCPtr);
            this.lens = (Brimeto.Contracts.SpatialImaging.LensType)global::CameraFeatures.NativeMethods.IntrinsicDistortionProperty_getLens(this.swigCPtr);
            this.symmetric2 = global::CameraFeatures.NativeMethods.IntrinsicDistortionProperty_getSymmetric2(this.swigCPtr);
            this.symmetric4 = global::CameraFeatures.NativeMethods.IntrinsicDistortionProperty_getSymmetric4(this.swigCPtr);
            this.symmetric6 = global::CameraFeatures.NativeMethods.IntrinsicDistortionProperty_getSymmetric6(this.swigCPtr);
            this.symmetric8 = global::CameraFeatures.NativeMethods.IntrinsicDistortionProperty_getSymmetric8(this.swigCPtr);
            if (global::CameraFeatures.NativeMethods.ErrorState.Pending) throw global::CameraFeatures.NativeMethods.ErrorState.Retrieve();
        }

        public double AngularMagnification
        {
            get { return this.angularMagnification; }
        }

        public double AsymmetricCol
        {
            get { return this.asymmetricCol; }
        }

        public double AsymmetricRow
        {
            get { return this.asymmetricRow; }
        }

        public Brimeto.Contracts.SpatialImaging.LensType Lens
        {
            get { return this.lens; }
        }

        public double Symmetric2
        {
            get { return this.symmetric2; }
        }

        public double Symmetric4
        {
            get { return this.symmetric4; }
        }

        public double Symmetric6
        {
            get { return this.symmetric6; }
        }

        public double Symmetric8
        {
            get { return this.symmetric8; }
        }
    }
}

namespace Brimeto.ContractsProxy.Bridge
{
    using System;
    using System.Runtime.InteropServices;

    public class ExtrinsicCameraRelativeToTelescopeProperty
    {
        private readonly HandleRef swigCPtr;
        private double cameraPositionX;
        private double cameraPositionY;
        private double cameraPositionZ;
        private double cameraRotationX;
        private double cameraRotationY;
        private double cameraRotationZ;
        private double horizontalTrackerOffset;
        private double verticalTrackerOffset;

        public ExtrinsicCameraRelativeToTelescopeProperty(IntPtr contractProperty)
        {
            this.swigCPtr = new HandleRef(this, contractProperty);
            this.UpdateFromProxy();
        }

        /// <summary>
        /// Reads the values again from the native contract property.
        /// </summary>
        public void UpdateFromProxy()
        {
            this.cameraPositionX = global::CameraFeatures.NativeMethods.ExtrinsicCameraRelativeToTelescopeProperty_getCameraPositionX(this.swigCPtr);
            this.cameraPositionY = global::CameraFeatures.NativeMethods.ExtrinsicCameraRelativeToTelescopeProperty_getCameraPositionY(this.swigCPtr);
            this.cameraPositionZ = global::CameraFeatures.NativeMethods.ExtrinsicCameraRelativeToTelescopeProperty_getCameraPositionZ(this.swigCPtr);
            this.cameraRotationX = global::CameraFeatures.NativeMethods.ExtrinsicCameraRelativeToTelescopeProperty_getCameraRotationX(this.swigCPtr);
            this.cameraRotationY = global::CameraFeatures.NativeMethods.ExtrinsicCameraRelativeToTelescopeProperty_getCameraRotationY(this.swigCPtr);
            this.cameraRotationZ = global::CameraFeatures.NativeMethods.ExtrinsicCameraRelativeToTelescopeProperty_getCameraRotationZ(this.swigCPtr);
            this.horizontalTrackerOffset = global::CameraFeatures.NativeMethods.ExtrinsicCameraRelativeToTelescopeProperty_getHorizontalTrackerOffset(this.swigCPtr);
            this.verticalTrackerOffset = global::CameraFeatures.NativeMethods.ExtrinsicCameraRelativeToTelescopeProperty_getVerticalTrackerOffset(this.swigCPtr);
            if (global::CameraFeatures.NativeMethods.ErrorState.Pending) throw global::CameraFeatures.NativeMethods.ErrorState.Retrieve();
        }

        public double CameraPositionX
        {
            get { return this.cameraPositionX; }
        }

        public double CameraPositionY
        {
            get { return this.cameraPositionY; }
        }

        public double CameraPositionZ
        {
            get { return this.cameraPositionZ; }
        }

        public double CameraRotationX
        {
            get { return this.cameraRotationX; }
        }

        public double CameraRotationY
        {
            get { return this.cameraRotationY; }
        }

        public double CameraRotationZ
        {
            get { return this.cameraRotationZ; }
        }

        public double HorizontalTrackerOffset
        {
            get { return this.horizontalTrackerOffset; }
        }

        public double VerticalTrackerOffset
        {
            get { return this.verticalTrackerOffset; }
        }
    }
}

namespace Brimeto.ContractsProxy.Bridge
{
    using System;
    using System.Runtime.InteropServices;

    public class ExtrinsicTelescopeRelativeToInstrumentProperty
    {
        private readonly HandleRef swigCPtr;
        private double positionX;
        private double positionY;
        private double positionZ;
        private double rotationX;
        private double rotationY;
        private double rotationZ;
        private double trunnion;

        public ExtrinsicTelescopeRelativeToInstrumentProperty(IntPtr contractProperty)
        {
            this.swigCPtr = new HandleRef(this, contractProperty);
            this.UpdateFromProxy();
        }

        /// <summary>
        /// Reads the values again from the native contract property.
        /// </summary>
        public void UpdateFromProxy()
        {
            this.positionX = global::CameraFeatures.NativeMethods.ExtrinsicTelescopeRelativeToInstrumentProperty_getPositionX(this.swigCPtr);
            this.positionY = global::CameraFeatures.NativeMethods.ExtrinsicTelescopeRelativeToInstrumentProperty_getPositionY(this.swigCPtr);
            this.positionZ = global::CameraFeatures.NativeMethods.ExtrinsicTelescopeRelativeToInstrumentProperty_getPositionZ(this.swigCPtr);
            this.rotationX = global::CameraFeatures.NativeMethods.ExtrinsicTelescopeRelativeToInstrumentProperty_getRotationX(this.swigCPtr);
            this.rotationY = global::CameraFeatures.NativeMethods.ExtrinsicTelescopeRelativeToInstrumentProperty_getRotationY(this.swigCPtr);
            this.rotationZ = global::CameraFeatures.NativeMethods.ExtrinsicTelescopeRelativeToInstrumentProperty_getRotationZ(this.swigCPtr);
            this.trunnion = global::CameraFeatures.NativeMethods.ExtrinsicTelescopeRelativeToInstrumentProperty_getTrunnion(this.swigCPtr);
            if (global::CameraFeatures.NativeMethods.ErrorState.Pending) throw global::CameraFeatures.NativeMethods.ErrorState.Retrieve();
        }

        public double PositionX
        {
            get { return this.positionX; }
        }

        public double PositionY
        {
            get { return this.positionY; }
        }

        public double PositionZ
        {
            get { return this.positionZ; }
        }

        public double RotationX
        {
            get { return this.rotationX; }
        }

        public double RotationY
        {
            get { return this.rotationY; }
        }

        public double RotationZ
        {
            get { return this.rotationZ; }
        }

        public double Trunnion
        {
            get { return this.trunnion; }
        }
    }
}

namespace Brimeto.ContractsProxy.Bridge.Features.Vision.Property
{
    using System;
    using System.Runtime.InteropServices;

    public class ExtrinsicEdmRelativeToTelescopeProperty
    {
        private readonly HandleRef swigCPtr;
        private double edmPositionX;
        private double edmPositionY;
        private double edmPositionZ;
        private double edmRotationX;
        private double edmRotationY;
        private double edmRotationZ;

        public ExtrinsicEdmRelativeToTelescopeProperty(IntPtr contractProperty)
        {
            this.swigCPtr = new HandleRef(this, contractProperty);
            this.UpdateFromProxy();
        }

        /// <summary>
        /// Reads the values again from the native contract property.
        /// </summary>
        public void UpdateFromProxy()
        {
            this.edmPositionX = global::CameraFeatures.NativeMethods.ExtrinsicEdmRelativeToTelescopeProperty_getEdmPositionX(this.swigCPtr);
            this.edmPositionY = global::CameraFeatures.NativeMethods.ExtrinsicEdmRelativeToTelescopeProperty_getEdmPositionY(this.swigCPtr);
            this.edmPositionZ = global::CameraFeatures.NativeMethods.ExtrinsicEdmRelativeToTelescopeProperty_getEdmPositionZ(this.swigCPtr);
            this.edmRotationX = global::CameraFeatures.NativeMethods.ExtrinsicEdmRelativeToTelescopeProperty_getEdmRotationX(this.swigCPtr);
            this.edmRotationY = global::CameraFeatures.NativeMethods.ExtrinsicEdmRelativeToTelescopeProperty_getEdmRotationY(this.swigCPtr);
            this.edmRotationZ = global::CameraFeatures.NativeMethods.ExtrinsicEdmRelativeToTelescopeProperty_getEdmRotationZ(this.swigCPtr);
            if (global::CameraFeatures.NativeMethods.ErrorState.Pending) throw global::CameraFeatures.NativeMethods.ErrorState.Retrieve();
        }

        public double EdmPositionX
        {
            get { return this.edmPositionX; }
        }

        public double EdmPositionY
        {
            get { return this.edmPositionY; }
        }

        public double EdmPositionZ
        {
            get { return this.edmPositionZ; }
        }

        public double EdmRotationX
        {
            get { return this.edmRotationX; }
        }

        public double EdmRotationY
        {
            get { return this.edmRotationY; }
        }

        public double EdmRotationZ
        {
            get { return this.edmRotationZ; }
        }
    }
}
