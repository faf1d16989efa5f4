/*
 * Models the excentrical camera without panorama support. It passes a zero-length panorama
 * resolution array to VideoCameraBase and tags itself with the instrument serial number and an
 * "Excentrical" orientation. Unlike ExcentricalPanoramaCamera, which asks the instrument and may
 * fall back to 5 MP, it always offers the 8 MP 3296x2472 resolution.
 */
using Brimeto.Brasatec.Interfaces.Vision.Image;
using Brimeto.Brasatec.Interfaces.Vision.Panorama;
using Brimeto.Brasatec.DriverCommon.Interfaces.Vision.Property;
using Brimeto.Brasatec.Interfaces.Vision.Camera;
using System.Collections.Generic;

namespace DeviceMessages
{
    /// <summary>
    /// Excentrical camera
    /// </summary>
    internal sealed class ExcentricalDefaultCamera : VideoCameraBase
    {
        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="sensor">Sensor</param>
        /// <param name="cameraId">Camera ID</param>
        public ExcentricalDefaultCamera(InstrumentSensor sensor, CameraInformation cameraId)
            : base(sensor, cameraId, new PanoramaResolution[0])
        {
            // This runs after the base constructor, which received the sensor, so the instrument
            // is reachable through this.sensor.
            imagingProperties.Add(new CameraImagePropertySerialNumber(this.sensor.Instrument.InstrumentSerialNumber));
            imagingProperties.Add(new CameraImagePropertyOrientation("Excentrical"));
        }

        public override IEnumerable<Resolution> SupportedResolutions
        {
            get
            {
                yield return Resolution.EightMP3296x2472;
            }
        }
    }
}
