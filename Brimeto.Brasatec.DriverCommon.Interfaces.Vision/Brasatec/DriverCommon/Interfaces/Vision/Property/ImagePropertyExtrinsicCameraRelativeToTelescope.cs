using System;
using Brimeto.Brasatec.Interfaces.Vision.Property;
namespace Brimeto.Brasatec.DriverCommon.Interfaces.Vision.Property
{
    /// <summary>
    /// Extrinsic camera parameters.
    /// </summary>
    public class ImagePropertyExtrinsicCameraRelativeToTelescope : IImagePropertyExtrinsicCameraRelativeToTelescope
    {
        ///<summary>
        /// Imaging Property Type
        ///</summary> 
        public ImagingPropertyType ImagingPropertyType => ImagingPropertyType.CameraRelativeToTelescope;

        /// <summary>
        /// Horizontal Position X value of Extrinsic Camera Relative To Telescope
        /// </summary>
        public double CameraPositionX { get; private set; }
        /// <summary>
        /// Horizontal Position Y value of Extrinsic Camera Relative To Telescope
        /// </summary>
        public double CameraPositionY { get; private set; }
        /// <summary>
        /// Horizontal Position Z value of Extrinsic Camera Relative To Telescope
        /// </summary>
        public double CameraPositionZ { get; private set; }
        /// <summary>
        /// Rotation X value of Extrinsic Camera Relative To Telescope
        /// </summary>
        public double CameraRotationX { get; private set; }
        /// <summary>
        /// Rotation Y value of Extrinsic Camera Relative To Telescope
        /// </summary>
        public double CameraRotationY { get; private set; }
        /// <summary>
        /// Rotation Z value of Extrinsic Camera Relative To Telescope
        /// </summary>
        public double CameraRotationZ { get; private set; }
        /// <summary>
        /// Horizontal Tracker offset value, tracker is the center of the field of view of telescope(NOT IMAGED).
        /// </summary>
        public double HorizontalTrackerOffset { get; private set; }
        /// <summary>
        /// Vertical Tracker offset value, tracker is the center of the field of view of telescope(NOT IMAGED).
        /// </summary>
        public double VerticalTrackerOffset { get; private set; }

        /// <summary>
        /// Create Image Alignment Extrinsic Camera Relative to Telescope
        /// </summary>
        /// <param name="cameraPositionX">Position X value of Extrinsic Camera Relative To Telescope</param>
        /// <param name="cameraPositionY">Position Y value of Extrinsic Camera Relative To Telescope</param>
        /// <param name="cameraPositionZ">Position Z value of Extrinsic Camera Relative To Telescope</param>
        /// <param name="cameraRotationX">Rotation X value of Extrinsic Camera Relative To Telescope</param>
        /// <param name="cameraRotationY">Rotation Y value of Extrinsic Camera Relative To Telescope</param>
        /// <param name="cameraRotationZ">Rotation Z value of Extrinsic Camera Relative To Telescope</param>
        /// <param name="horizontalTrackerOffset">Horizontal Tracker offset value, tracker is the center of the field of view of telescope(NOT IMAGED).</param>
        /// <param name="verticalTrackerOffset">Vertical Tracker offset value, tracker is the center of the field of view of telescope(NOT IMAGED).</param>
        public ImagePropertyExtrinsicCameraRelativeToTelescope(double cameraPositionX, double cameraPositionY, double cameraPositionZ, double cameraRotationX, double cameraRotationY, double cameraRotationZ, double horizontalTrackerOffset = 0, double verticalTrackerOffset = 0)
        {
            // Every value is copied as given, with no range, NaN or infinity check, so any double,
            // including zero or a negative value, reaches the properties unchanged. The private
            // setters are only assigned here, which makes the object fixed after construction and
            // lets one instance be shared without copying.
            CameraPositionX = cameraPositionX;
            CameraPositionY = cameraPositionY;
            CameraPositionZ = cameraPositionZ;
            CameraRotationX = cameraRotationX;
            CameraRotationY = cameraRotationY;
            CameraRotationZ = cameraRotationZ;
            // The tracker offsets default to 0 when the caller omits them, so a caller that only
            // knows the camera pose gets a tracker placed exactly at the telescope field centre.
            // Passing 0 explicitly and omitting the argument give the same object.
            HorizontalTrackerOffset = horizontalTrackerOffset;
            VerticalTrackerOffset = verticalTrackerOffset;
        }
    }
}
