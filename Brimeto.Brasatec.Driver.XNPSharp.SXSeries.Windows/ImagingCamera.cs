using System;
using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec;
using Brimeto.Brasatec.Interfaces.Utilities.Types;
using Brimeto.Brasatec.Interfaces.Vision.Camera;
using Brimeto.Brasatec.Interfaces.Vision.Focus;
using Brimeto.Brasatec.Interfaces.Vision.Image;
using Brimeto.Brasatec.Interfaces.Vision.Panorama;
using Brimeto.Brasatec.Interfaces.Vision.Property;
using Brimeto.Brasatec.DriverCommon.Interfaces.Utilities.Frame;
using Brimeto.Brasatec.DriverCommon.Interfaces.Vision.Focus;
using Brimeto.Brasatec.DriverCommon.Interfaces.Vision.Panorama;
using Brimeto.Brasatec.DriverCommon.Interfaces.Vision.Property;

namespace DeviceMessages
{
    /// <summary>
    /// Camera driver that adds a focus feature, fixed image properties and an auto-focus
    /// calibration property to the video camera base, offering HD as its only panorama resolution.
    /// </summary>
    internal sealed class ImagingCamera : VideoCameraBase
    {
        private readonly CameraFocusFeature _cameraFocusFeature;

        /// <summary>
        /// Initializes a new instance of the <see cref="ImagingCamera"/> class.
        /// </summary>
        /// <param name="sensor">The <see cref="InstrumentSensor"/> aggregating instance.</param>
        /// <param name="cameraId">the camera ID.</param>
        ///
        public ImagingCamera(InstrumentSensor sensor, CameraInformation cameraId) :
            base(sensor, cameraId, new[] {PanoramaResolution.HD})
        {
            _cameraFocusFeature = new CameraFocusFeature(sensor, this);
            // Each action adds one fixed property; the serial number is read from the instrument
            // once, at construction.
            foreach (var i in new Action[]
                                  {
                                      () => imagingProperties.Add(new CameraImagePropertySerialNumber(this.sensor.Instrument.InstrumentSerialNumber)),
                                      () => imagingProperties.Add(new CameraImagePropertyOrientation("Centrical")),
                                      () => imagingProperties.Add(new CameraImagePropertySocketLocation(CameraSocketLocation.SideA)),
                                  })
                i();
        }
        /// <summary>
        /// Gets a list whether this camera is supporting additional features.
        /// </summary>
        /// <value>
        /// A list of features available to this camera.
        /// </value>
        /// 
        protected override IEnumerable<ICameraFeature> Features
        {
            get
            {
                // The base list is copied so the focus feature is added to a fresh list each time
                // and the base collection is never changed.
                var features = base.Features.ToList();
                features.Add(_cameraFocusFeature);

                return features;
            }
        }

        #region IPanoramaCapture

        /// <summary>
        /// Gets the available resolution of the panorama camera.
        /// This is done by evaluation the sensor keyword.
        /// If the sensor has an ODS imager, the higher resolution is used.
        /// </summary>
        /// <value>
        /// The resolution of the camera, depending on whether the panorama camera is of ODS family.
        /// </value>
        /// 
        public override IEnumerable<Resolution> SupportedResolutions
        {
            get
            {
                // Exactly one resolution is returned; which one depends on whether the instrument
                // reports the ODS feature unit.
                if (sensor.Instrument.GetSupportsOdsFeatureUnit())
                {
                    yield return Resolution.EightMP3296x2472;
                }
                else
                {
                    yield return Resolution.FiveMP2592x1944;
                }
            }
        }

        #endregion IPanoramaCapture

        /// <summary>
        /// Set focus at start to identify that a focus position is need.
        /// </summary>
        public void ApplyCameraSettings()
        {
            _cameraFocusFeature.SetFocusState(FocusState.AtStart);
        }

        /// <summary>
        /// Set camera properties.
        /// </summary>
        ///
        public override void UpdateCalibration()
        {
            // Both values stay 0 when the instrument call fails, so a calibration property is
            // still added, holding zeros.
            double verticalFocus = 0, horizontalFocus = 0;
            try
            {
                sensor.Instrument.GetFaceOffsets(out verticalFocus, out horizontalFocus);
            }
            catch (BrasatecException)
            { }

            // The snapshot from ToList lets entries be removed while looping; removing any earlier
            // calibration first keeps only one such property after each update.
            foreach (var property in imagingProperties.ToList())
            {
                if (property.ImagingPropertyType == ImagingPropertyType.AutoFocusCalibration)
                    imagingProperties.Remove(property);
            }

            imagingProperties.Add(new CameraImagePropertyAutoFocusCalibration(verticalFocus, horizontalFocus));

            // The base update runs after the property list has been refreshed.
            base.UpdateCalibration();
        }
    }
}
