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
	/// <summary>
	/// Wraps one captured still image with its calibration, orientation, distance and zoom
	/// properties; the stream is held as given and never read or disposed here.
	/// </summary>
	internal class StillImageCapture : ImageCaptureBase
	{
		private readonly ImageFormatType _format;

		private readonly Stream _stream;

		/// <summary>
		/// Yields intrinsic, distortion, pixel-size and camera-id properties in that order; the
		/// enumeration is lazy, so nothing is read until iterated.
		/// </summary>
		public static IEnumerable<IImagingProperty> GetIntrinsicProperties(CameraIntrinsics2 intrinsicCamProperties)
		{
			yield return new ImagePropertyIntrinsic((int)intrinsicCamProperties.WidthPixels, (int)intrinsicCamProperties.HeightPixels, intrinsicCamProperties.PrincipalDistance, intrinsicCamProperties.PrincipalPointColumn, intrinsicCamProperties.PrincipalPointRow);
			yield return new ImagePropertyIntrinsicDistortion(ConvertLensType(intrinsicCamProperties.LensType), intrinsicCamProperties.AngularMagnification, intrinsicCamProperties.Distortion.fourthOrderTwist, intrinsicCamProperties.Distortion.thirdOrderRadial, intrinsicCamProperties.Distortion.thirdOrderTan, intrinsicCamProperties.Distortion.fifthOrderRadial, intrinsicCamProperties.Distortion.fifthOrderTan, intrinsicCamProperties.Distortion.fifthOrderTwist);
			yield return new ImagePropertyCameraSpecs(intrinsicCamProperties.PixelSize);
			yield return new CameraImagePropertyCameraId((int)intrinsicCamProperties.CameraId);
		}

		/// <summary>
		/// Maps the device's lens flag: Failure means perspective, Success means fish-eye; any
		/// other value throws.
		/// </summary>
		private static LensType ConvertLensType(Result lensType)
		{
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

		/// <summary>
		/// Backward orientation is reported as flipped and Forward as not flipped; any other value
		/// throws.
		/// </summary>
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
			// Slope distance is added only when the valid field is zero; otherwise the image has
			// no distance property.
			if (imageProperties.DistortionData.valid == 0)
			{
				// The raw distance is divided by 100000, so a raw 250000 gives 2.5.
				AddProperty(new ImagePropertySlopeDistance((double)(int)imageProperties.DistortionData.distance / 100000.0));
			}
			AddProperty(new ImagePropertyFlip(ConvertImageOrientation(imageProperties.ImageOrientation)));
			// Intrinsics from the image settings replace any of the same type already passed in
			// through cameraProperties, so the per-image calibration wins.
			foreach (IImagingProperty item in GetIntrinsicProperties(imageProperties.CameraProperties.intrinsicCamProperties))
			{
				// An existing property is removed first so that each type appears only once.
				if (HasProperty(item.ImagingPropertyType))
				{
					RemoveProperty(GetProperty(item.ImagingPropertyType));
				}
				AddProperty(item);
			}
			AddProperty(new ImagePropertyExtrinsicCameraRelativeToTelescope(imageProperties.CameraProperties.camExtrinsic.camRelativeTelescope.trans.x, imageProperties.CameraProperties.camExtrinsic.camRelativeTelescope.trans.y, imageProperties.CameraProperties.camExtrinsic.camRelativeTelescope.trans.z, imageProperties.CameraProperties.camExtrinsic.camRelativeTelescope.rot.x, imageProperties.CameraProperties.camExtrinsic.camRelativeTelescope.rot.y, imageProperties.CameraProperties.camExtrinsic.camRelativeTelescope.rot.z, 0.0, 0.0));
			AddProperty(new ImagePropertyExtrinsicTelescopeRelativeToInstrument(imageProperties.CameraProperties.camExtrinsic.teleRelativeInstr.trans.x, imageProperties.CameraProperties.camExtrinsic.teleRelativeInstr.trans.y, imageProperties.CameraProperties.camExtrinsic.teleRelativeInstr.trans.z, imageProperties.CameraProperties.camExtrinsic.teleRelativeInstr.rot.x, imageProperties.CameraProperties.camExtrinsic.teleRelativeInstr.rot.y, imageProperties.CameraProperties.camExtrinsic.teleRelativeInstr.rot.z, 0.0));
			AddProperty(new ImagePropertyExtrinsicEdmRelativeToTelescope(imageProperties.EdmProperties.target2Tele.trans.x, imageProperties.EdmProperties.target2Tele.trans.y, imageProperties.EdmProperties.target2Tele.trans.z, imageProperties.EdmProperties.target2Tele.rot.x, imageProperties.EdmProperties.target2Tele.rot.y, imageProperties.EdmProperties.target2Tele.rot.z));
			AddProperty(new ImagePropertyIntrinsicImage(imageProperties.SourceColumn, imageProperties.SourceRow, imageProperties.SourceWidth, imageProperties.SourceHeight, imageProperties.ImageWidth, imageProperties.ImageHeight));
			// Zoom steps of zero or below are treated as absent and add no property.
			if (opticalZoom > 0)
			{
				AddProperty(new ImagePropertyOpticalZoomStep(opticalZoom));
			}
			if (digitalZoom > 0)
			{
				AddProperty(new ImagePropertyDigitalZoomStep(digitalZoom));
			}
			_stream = imageStream;
		}

		public override Stream Stream => _stream;

		public override ImageFormatType Format => _format;
	}
}
