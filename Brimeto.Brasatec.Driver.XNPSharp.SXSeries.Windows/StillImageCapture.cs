/*
 * Builds a still image from an image stream plus the camera settings sent with it, turning those
 * settings into imaging properties. The constructor adds white balance, an optional slope
 * distance, flip, the intrinsic properties from GetIntrinsicProperties, three extrinsic poses, the
 * source crop and optional zoom steps. It then keeps the stream for the Stream property. The
 * static helpers map device enums to property enums and throw ArgumentException on any value they
 * do not handle.
 */
using System;
using System.Collections.Generic;
using System.IO;
using Brimeto.Contracts.SpatialImaging;
using Brimeto.Brasatec.DriverCommon.Interfaces.Vision.Image;
using Brimeto.Brasatec.DriverCommon.Interfaces.Vision.Property;
using Brimeto.Brasatec.Interfaces.Vision.Image;
using Brimeto.Brasatec.Interfaces.Vision.Property;

namespace DeviceMessages
{
	internal class StillImageCapture : ImageCaptureBase
	{
		private readonly ImageFormatType _format;

		private readonly Stream _stream;

		/// <summary>
		/// Lazy iterator that yields four properties in a fixed order: intrinsic size and principal
		/// point, distortion, pixel size, then camera id. Nothing is read from the argument until
		/// the sequence is enumerated. Width, height and camera id are cast to int.
		/// </summary>
		public static IEnumerable<IImagingProperty> GetIntrinsicProperties(CameraIntrinsics2 intrinsicCamProperties)
		{
			yield return new ImagePropertyIntrinsic((int)intrinsicCamProperties.WidthPixels, (int)intrinsicCamProperties.HeightPixels, intrinsicCamProperties.PrincipalDistance, intrinsicCamProperties.PrincipalPointColumn, intrinsicCamProperties.PrincipalPointRow);
			yield return new ImagePropertyIntrinsicDistortion(ConvertLensType(intrinsicCamProperties.LensType), intrinsicCamProperties.AngularMagnification, intrinsicCamProperties.Distortion.fourthOrderTwist, intrinsicCamProperties.Distortion.thirdOrderRadial, intrinsicCamProperties.Distortion.thirdOrderTan, intrinsicCamProperties.Distortion.fifthOrderRadial, intrinsicCamProperties.Distortion.fifthOrderTan, intrinsicCamProperties.Distortion.fifthOrderTwist);
			yield return new ImagePropertyCameraSpecs(intrinsicCamProperties.PixelSize);
			yield return new CameraImagePropertyCameraId((int)intrinsicCamProperties.CameraId);
		}

		private static LensType ConvertLensType(Result lensType)
		{
			// Only Failure and Success are mapped, to Perspective and FishEye respectively. Any
			// other Result throws.
			if (lensType == Result.Failure)
			{
				return LensType.Perspective;
			}
			if (lensType == Result.Success)
			{
				return LensType.FishEye;
			}
			throw new ArgumentException("lensType");
		}

		private static FlipType ConvertImageOrientation(Direction imageOrientation)
		{
			switch (imageOrientation)
			{
			case Direction.Backward:
				return FlipType.Flipped;
			case Direction.Forward:
				return FlipType.NotFlipped;
			default:
				throw new ArgumentException("imageOrientation");
			}
		}

		public StillImageCapture(ImageFormatType type, Stream imageStream, WhiteBalanceType whiteBalance, CameraImageSettings imageProperties, IEnumerable<IImagingProperty> cameraProperties, int digitalZoom, int opticalZoom)
			: base(imageProperties.ImageWidth, imageProperties.ImageHeight, cameraProperties)
		{
			_format = type;
			AddProperty(new ImagePropertyWhiteBalance(whiteBalance));
			// The slope distance is added only when the distortion data reports status 0. The raw
			// value is cast to int and divided by 100000, so 250000 gives 2.5.
			if (imageProperties.DistortionData.Status == 0)
			{
				AddProperty(new ImagePropertySlopeDistance((double)(int)imageProperties.DistortionData.SlopeDistance / 100000.0));
			}
			AddProperty(new ImagePropertyFlip(ConvertImageOrientation(imageProperties.ImageOrientation)));
			// Each intrinsic property replaces any property of the same type already present. The
			// values from this image's settings win, and no property type appears twice.
			foreach (IImagingProperty item in GetIntrinsicProperties(imageProperties.CameraProperties.Intrinsic))
			{
				if (HasProperty(item.ImagingPropertyType))
				{
					RemoveProperty(GetProperty(item.ImagingPropertyType));
				}
				AddProperty(item);
			}
			// Both extrinsic poses here come from the camera properties, while the EDM pose below
			// comes from EdmProperties. The trailing 0.0 arguments are passed as fixed values.
			AddProperty(new ImagePropertyExtrinsicCameraRelativeToTelescope(imageProperties.CameraProperties.Extrinsic.CameraToTelescope.PoseTranslation.X, imageProperties.CameraProperties.Extrinsic.CameraToTelescope.PoseTranslation.Y, imageProperties.CameraProperties.Extrinsic.CameraToTelescope.PoseTranslation.Z, imageProperties.CameraProperties.Extrinsic.CameraToTelescope.PoseRotation.RotationX, imageProperties.CameraProperties.Extrinsic.CameraToTelescope.PoseRotation.RotationY, imageProperties.CameraProperties.Extrinsic.CameraToTelescope.PoseRotation.RotationZ, 0.0, 0.0));
			AddProperty(new ImagePropertyExtrinsicTelescopeRelativeToInstrument(imageProperties.CameraProperties.Extrinsic.TelescopeToAlidade.PoseTranslation.X, imageProperties.CameraProperties.Extrinsic.TelescopeToAlidade.PoseTranslation.Y, imageProperties.CameraProperties.Extrinsic.TelescopeToAlidade.PoseTranslation.Z, imageProperties.CameraProperties.Extrinsic.TelescopeToAlidade.PoseRotation.RotationX, imageProperties.CameraProperties.Extrinsic.TelescopeToAlidade.PoseRotation.RotationY, imageProperties.CameraProperties.Extrinsic.TelescopeToAlidade.PoseRotation.RotationZ, 0.0));
			AddProperty(new ImagePropertyExtrinsicEdmRelativeToTelescope(imageProperties.EdmProperties.EdmToTelescope.PoseTranslation.X, imageProperties.EdmProperties.EdmToTelescope.PoseTranslation.Y, imageProperties.EdmProperties.EdmToTelescope.PoseTranslation.Z, imageProperties.EdmProperties.EdmToTelescope.PoseRotation.RotationX, imageProperties.EdmProperties.EdmToTelescope.PoseRotation.RotationY, imageProperties.EdmProperties.EdmToTelescope.PoseRotation.RotationZ));
			AddProperty(new ImagePropertyIntrinsicImage(imageProperties.SourceColumn, imageProperties.SourceRow, imageProperties.SourceWidth, imageProperties.SourceHeight, imageProperties.ImageWidth, imageProperties.ImageHeight));
			// Zoom steps of zero or below are left out entirely rather than stored as zero.
			if (opticalZoom > 0)
			{
				AddProperty(new ImagePropertyOpticalZoomStep(opticalZoom));
			}
			if (digitalZoom > 0)
			{
				AddProperty(new ImagePropertyDigitalZoomStep(digitalZoom));
			}
			// The stream reference is kept as given, and Stream returns this same instance.
			_stream = imageStream;
		}

		public override Stream Stream => _stream;

		public override ImageFormatType Format => _format;
	}
}
