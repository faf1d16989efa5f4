/*
 * Defines the telescope camera, a video camera that also offers a focus feature taken from a
 * separate imaging camera when the instrument supports it. Its one supported resolution depends on
 * whether the sensor is EVX, and it passes three panorama resolutions to its base.
 */
using System.Collections.Generic;
using Brimeto.Contracts.SpatialImaging;
using Brimeto.Brasatec.DriverCommon.Interfaces.Vision.Camera;
using Brimeto.Brasatec.DriverCommon.Interfaces.Vision.Image;
using Brimeto.Brasatec.DriverCommon.Interfaces.Vision.Property;
using Brimeto.Brasatec.Interfaces.Vision.Camera;
using Brimeto.Brasatec.Interfaces.Vision.Image;
using Brimeto.Brasatec.Interfaces.Vision.Panorama;

namespace DeviceMessages
{
	internal sealed class TelescopeCamera : VideoCameraBase
	{
		private readonly ImagingCamera _teleCam;

		public override IEnumerable<Resolution> SupportedResolutions
		{
			get
			{
				if (!sensor.Instrument.IsSensorEVX())
				{
					yield return Resolution.EightMP3296x2472;
				}
				else
				{
					yield return Resolution.FiveMP2592x1944;
				}
			}
		}

		/// <summary>
		/// This list is never empty, so the base constructor creates a panorama object only on an
		/// EVX sensor. On any other sensor the camera is treated as a virtual camera from an image
		/// strip and has no panorama.
		/// </summary>
		public TelescopeCamera(InstrumentSensor sensor, CameraInformation cameraId, ImagingCamera telecam)
			: base(sensor, cameraId, new PanoramaResolution[3]
			{
				PanoramaResolution.Low,
				PanoramaResolution.Medium,
				PanoramaResolution.High
			})
		{
			_teleCam = telecam;
			imagingProperties.Add(new CameraImagePropertyOrientation("Virtual"));
		}

		protected override IEnumerable<ICameraFeature> Features
		{
			get
			{
				List<ICameraFeature> result = new List<ICameraFeature>();
				result.AddRange(base.Features);
				if (sensor.Instrument.GetCameraSupport(CameraInformation.tsWithRgbCamera))
				{
					result.Add(_teleCam.GetFeature<ICameraFeatureFocus>(CameraFeatureType.Focus));
				}
				return result;
			}
		}

		protected internal override void LoadImagingProperties()
		{
		}

		public override void UpdateCalibration()
		{
		}
	}
}
