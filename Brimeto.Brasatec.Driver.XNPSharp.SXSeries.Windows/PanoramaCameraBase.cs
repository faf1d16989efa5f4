/*
 * Extends a sensor camera with an optional panorama capture. The constructor decides once whether
 * a panorama object exists, and the three internal entry points forward errors, status updates and
 * image streams to it. Updates and streams reach it only while its state is Ready. Every call does
 * nothing when no panorama was created.
 */
using System.Collections.Generic;
using System.IO;
using System.Linq;
using Brimeto.Contracts.SpatialImaging;
using Brimeto.Brasatec;
using Brimeto.Brasatec.DriverCommon.Interfaces.Vision.Camera;
using Brimeto.Brasatec.DriverCommon.Interfaces.Vision.Panorama;
using Brimeto.Brasatec.DriverCommon.Interfaces.Vision.Property;
using Brimeto.Brasatec.Interfaces.Vision.Camera;
using Brimeto.Brasatec.Interfaces.Vision.Image;
using Brimeto.Brasatec.Interfaces.Vision.Panorama;
using Brimeto.Brasatec.Interfaces.Vision.Property;

namespace DeviceMessages
{
	internal abstract class PanoramaCameraBase : SensorCamera
	{
		private readonly PanoramaCapture _panorama;

		private readonly bool _isVirtualCameraFromImageStrip;

		protected PanoramaCameraBase(InstrumentSensor sensor, CameraInformation cameraId, IEnumerable<PanoramaResolution> resolutions)
			: base(sensor, cameraId)
		{
			PanoramaResolution[] resolutionArray = resolutions as PanoramaResolution[] ?? resolutions.ToArray();
			// An array is used as is; any other sequence is copied into a new array.
			// A virtual camera from an image strip (non-EVX sensor with
			// at least one resolution) gets no panorama object.
			_isVirtualCameraFromImageStrip = (!sensor.Instrument.IsSensorEVX() && Enumerable.Any(resolutionArray));
			if (!_isVirtualCameraFromImageStrip)
			{
				_panorama = new PanoramaCapture(sensor, this, resolutionArray);
			}
		}

		internal void ReportError(BrasatecException exception)
		{
			_panorama?.HandleException(exception);
		}

		internal void PushUpdate(PanoramaUpdateEvent update)
		{
			// Updates that arrive while the panorama is not in the Ready state are dropped, not
			// held back for later.
			if (_panorama != null && _panorama.State == PanoramaState.Ready)
			{
				_panorama.HandleStatusUpdate(update);
			}
		}

		internal void ProcessStream(PanoramaUpdateEvent update, Stream stream)
		{
			if (_panorama != null && _panorama.State == PanoramaState.Ready)
			{
				_panorama.ProcessImageUpdate(stream, Properties, update);
			}
		}

		protected override IEnumerable<ICameraFeature> Features
		{
			get
			{
				List<ICameraFeature> features = base.Features.ToList();
				// This is the flag the constructor set. When it is true, _panorama is null, so
				// this guard keeps a null out of the feature list.
				if (!_isVirtualCameraFromImageStrip)
				{
					features.Add(_panorama);
				}
				return features;
			}
		}
	}
}
