/*
 * Models a camera with a "Virtual" orientation that accepts both the None and VGA panorama
 * resolutions. It offers one 8 MP image resolution. Unlike the other cameras, it adds no serial
 * number property. Its LoadImagingProperties and UpdateCalibration overrides are empty, so calling
 * them does nothing for this camera. Features returns the base features copied into a new list.
 */
using Brimeto.Brasatec.Interfaces.Vision.Camera;
using Brimeto.Brasatec.Interfaces.Vision.Image;
using Brimeto.Brasatec.Interfaces.Vision.Panorama;
using Brimeto.Brasatec.DriverCommon.Interfaces.Vision.Property;
using System.Collections.Generic;

namespace DeviceMessages
{
    /// <summary>
    /// Camera with virtual orientation
    /// </summary>
    internal sealed class VirtualPanoramaCamera : VideoCameraBase
    {
        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="sensor">Sensor</param>
        /// <param name="cameraId">Camera ID</param>
        public VirtualPanoramaCamera(InstrumentSensor sensor, CameraInformation cameraId)
            : base(sensor, cameraId, new[] { PanoramaResolution.None, PanoramaResolution.VGA })
        {
            imagingProperties.Add(new CameraImagePropertyOrientation("Virtual"));
        }

        protected override IEnumerable<ICameraFeature> Features
        {
            get
            {
                // Each read builds a fresh list holding the same entries as base.Features. Nothing
                // is added or removed.
                var list = new List<ICameraFeature>();
                list.AddRange(base.Features);

                return list;
            }
        }

        /// <summary>
        /// This is empty, so the base loading logic is skipped. The only property this class adds
        /// is the orientation from the constructor.
        /// </summary>
        protected internal override void LoadImagingProperties()
        {
            //Not applicable
        }

        /// <summary>
        /// This is empty, so a calibration update has no effect on this camera.
        /// </summary>
        public override void UpdateCalibration()
        {
            //Not applicable
        }

        public override IEnumerable<Resolution> SupportedResolutions
        {
            get
            {
                // The single 8 MP resolution is returned regardless of which panorama resolution
                // is in use.
                yield return Resolution.EightMP3296x2472;
            }
        }
    }
}
