using Brimeto.Brasatec.Interfaces.Vision.Image;
using Brimeto.Brasatec.Interfaces.Vision.Panorama;
using Brimeto.Brasatec.DriverCommon.Interfaces.Vision.Property;
using Brimeto.Brasatec.Interfaces.Vision.Camera;
using System.Collections.Generic;

namespace DeviceMessages
{
    /// <summary>
    /// Excentrical camera with panorama support
    /// </summary>
    internal sealed class ExcentricalPanoramaCamera : VideoCameraBase
    {
        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="sensor">Sensor</param>
        /// <param name="cameraId">Camera ID</param>
        public ExcentricalPanoramaCamera(InstrumentSensor sensor, CameraInformation cameraId)
            : base(sensor, cameraId, new[] { PanoramaResolution.VGA })
        {
            // The serial number comes from the instrument's am value. The excentrical default
            // camera reads aq instead, so keep the two apart.
            imagingProperties.Add(new CameraImagePropertySerialNumber(this.sensor.Instrument.InstrumentSerialNumber));
            imagingProperties.Add(new CameraImagePropertyOrientation("Excentrical"));
        }

        public override IEnumerable<Resolution> SupportedResolutions
        {
            get
            {
                // The image resolution depends on what the instrument reports. When IsCamera1Available() is true
                // the camera offers 8 MP, otherwise 5 MP. Only one resolution is ever offered.
                if (sensor.Instrument.IsCamera1Available())
                {
                    yield return Resolution.EightMP3296x2472;
                }
                else
                {
                    yield return Resolution.FiveMP2592x1944;
                }
            }
        }
    }
}
