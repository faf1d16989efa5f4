/*
 * Models the downward-facing camera. It passes an empty panorama resolution array to
 * VideoCameraBase and tags itself with the instrument's serial number and a "Downward" orientation
 * property. Its SupportedResolutions property reports a single image resolution, VGA 640x480.
 */
using Brimeto.Brasatec.Interfaces.Vision.Image;
using Brimeto.Brasatec.Interfaces.Vision.Panorama;
using Brimeto.Brasatec.DriverCommon.Interfaces.Vision.Property;
using Brimeto.Brasatec.Interfaces.Vision.Camera;
using System.Collections.Generic;

namespace DeviceMessages
{
    /// <summary>
    /// Downward camera
    /// </summary>
    internal sealed class DownwardPanoramaCamera : VideoCameraBase
    {
        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="sensor">Sensor</param>
        /// <param name="cameraId">Camera ID</param>
        public DownwardPanoramaCamera(InstrumentSensor sensor, CameraInformation cameraId)
            : base(sensor, cameraId, new PanoramaResolution[] { })
        {
            // The base constructor has already run with the sensor, so this.sensor can be read
            // here to get the instrument serial number.
            imagingProperties.Add(new CameraImagePropertySerialNumber(this.sensor.Instrument.InstrumentSerialNumber));
            imagingProperties.Add(new CameraImagePropertyOrientation("Downward"));
        }

        /// <summary>
        /// This is an iterator. Each enumeration yields exactly one value and builds nothing in
        /// advance.
        /// </summary>
        public override IEnumerable<Resolution> SupportedResolutions
        {
            get
            {
                yield return Resolution.VGA640x480;
            }
        }
    }
}
