/*
 * Adds a video driver to a panorama-capable camera. Frames and stop requests are forwarded to that
 * driver, and the driver is listed as a feature after the base features.
 */
using System.Collections.Generic;
using System.Linq;
using Brimeto.Contracts.SpatialImaging;
using Brimeto.Brasatec.DriverCommon.Interfaces.Vision.Camera;
using Brimeto.Brasatec.DriverCommon.Interfaces.Vision.Image;
using Brimeto.Brasatec.DriverCommon.Interfaces.Vision.Property;
using Brimeto.Brasatec.Interfaces.Vision.Camera;
using Brimeto.Brasatec.Interfaces.Vision.Image;
using Brimeto.Brasatec.Interfaces.Vision.Panorama;

namespace DeviceMessages
{
	internal abstract class VideoCameraBase : PanoramaCameraBase
	{
		private readonly VideoCameraDriver _wideCam;

		protected VideoCameraBase(InstrumentSensor sensor, CameraInformation cameraId, IEnumerable<PanoramaResolution> resolutions)
			: base(sensor, cameraId, resolutions)
		{
			// The panorama base constructor has already run, so the driver is created after any
			// panorama object and is given this camera.
			_wideCam = new VideoCameraDriver(sensor, this);
		}

		internal void ProcessImage(byte[] image, CameraImageSettings imageProperties, WhiteBalanceType whiteBalance)
		{
			_wideCam.PushFrame(image, imageProperties, whiteBalance);
		}

		internal void StopVideo()
		{
			_wideCam.StopVideo();
		}

		protected override IEnumerable<ICameraFeature> Features
		{
			get
			{
				List<ICameraFeature> features = base.Features.ToList();
				features.Add(_wideCam);
				return features;
			}
		}
	}
}
