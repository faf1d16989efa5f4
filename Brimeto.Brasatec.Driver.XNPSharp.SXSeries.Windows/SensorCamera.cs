/*
 * Base class for cameras tied to an InstrumentSensor. The constructor loads intrinsic imaging
 * properties from the instrument, derives a calibration property from them, registers the camera,
 * and then creates the single image feature that Features yields. Properties exposes the list that
 * LoadImagingProperties and UpdateCalibration edit.
 */
using System.Collections.Generic;
using System.Linq;

using Brimeto.Brasatec;
using Brimeto.Brasatec.DriverCommon.Interfaces.Vision.Camera;
using Brimeto.Brasatec.DriverCommon.Interfaces.Vision.Property;
using Brimeto.Brasatec.Interfaces.Vision.Camera;
using Brimeto.Brasatec.Interfaces.Vision.Image;
using Brimeto.Brasatec.Interfaces.Vision.Property;

namespace DeviceMessages
{
    internal abstract class SensorCamera : CameraBase
    {
        protected readonly InstrumentSensor sensor;
        public readonly ICameraFeatureImage featureImage;
        protected readonly IList<IImagingProperty> imagingProperties = new List<IImagingProperty>();

        protected SensorCamera(InstrumentSensor sensor, CameraInformation cameraId) : base(cameraId)
        {
            this.sensor = sensor;
            // UpdateCalibration reads the intrinsic property added by LoadImagingProperties, so
            // this order matters. As virtual calls in a constructor, they run any subclass
            // override before the subclass constructor body.
            LoadImagingProperties();
            UpdateCalibration();
            ApplyCameraSettings();
            featureImage = new CameraImageFeature(sensor, this);
        }

        public override IEnumerable<IImagingProperty> Properties => imagingProperties;

        protected override IEnumerable<ICameraFeature> Features
        {
            get
            {
                yield return featureImage;
            }
        }

        public abstract IEnumerable<Resolution> SupportedResolutions { get; }

        protected virtual void ApplyCameraSettings()
        {
            sensor.Instrument.RegisterCamera(base.CameraInfo);
        }

        protected internal virtual void LoadImagingProperties()
        {
            // If reading intrinsics throws BrasatecException, the list stays empty and the
            // properties are left unchanged.
            IEnumerable<IImagingProperty> list = new List<IImagingProperty>();
            try
            {
                list = StillImageCapture.GetIntrinsicProperties(sensor.Instrument.ReadIntrinsics(base.CameraInfo));
            }
            catch (BrasatecException)
            {
            }

            foreach (var current in list)
            {
                if (HasProperty(current.ImagingPropertyType))
                {
                    imagingProperties.Remove(current);
                }

                imagingProperties.Add(current);
            }
        }

        public virtual void UpdateCalibration()
        {
            // If the angle query throws BrasatecException, both angles stay 0. With no intrinsic
            // property, a principal distance of 0 is passed to the query.
            var val = 0d;
            var val2 = 0.0;
            try
            {
                var principalDistance = (imagingProperties.FirstOrDefault(p => p.ImagingPropertyType == ImagingPropertyType.Intrinsic) as IImagePropertyIntrinsic)
                                        ?.PrincipalDistanceInPixel ?? 0d;
                sensor.Instrument.GetCameraAngles(base.CameraInfo, principalDistance, out Point2D angles);
                val = angles.X;
                val2 = angles.Y;
            }
            catch (BrasatecException)
            {
            }

            // ToList takes a copy so entries can be removed during the loop. Earlier calibration
            // entries are dropped, so exactly one remains after the Add.
            foreach (var property in imagingProperties.ToList())
            {
                if (property.ImagingPropertyType == ImagingPropertyType.Calibration)
                {
                    imagingProperties.Remove(property);
                }
            }

            imagingProperties.Add(new CameraImagePropertyCalibration(val, val2));
        }
    }
}
