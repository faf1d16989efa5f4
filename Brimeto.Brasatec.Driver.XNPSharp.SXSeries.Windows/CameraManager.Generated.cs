/*
 * Builds one camera object for each camera kind the instrument reports and keeps null for each
 * kind it lacks. It then routes images, errors, panorama updates, stream data and panorama state
 * from the driver to those objects. ListAvailableCameras queries the instrument again on every
 * call, and HasCamera and GetCamera both rely on it, so a lookup is rejected whenever the
 * instrument stops reporting that camera. The set of camera objects is fixed at construction. The
 * broadcast methods reach only the telescope, excentrical and primary cameras, while Stop reaches
 * all six.
 */
namespace DeviceMessages
{
    using System;
    using System.Collections.Generic;
    using System.IO;
    using System.Linq;
    using Brimeto.Brasatec;
    using Brimeto.Brasatec.Interfaces.Vision;
    using Brimeto.Brasatec.Interfaces.Vision.Camera;
    using Brimeto.Brasatec.Interfaces.Vision.Image;
    using Brimeto.Brasatec.Interfaces.Vision.Panorama;

    /// <summary>
    ///     Camera manager.
    /// </summary>
    internal class CameraManager : IBrasatecVision
    {
        private readonly ImagingCamera primary;
        private readonly ExcentricalDefaultCamera excentricalDefault;
        private readonly ExcentricalPanoramaCamera excentricalPanorama;
        private readonly TelescopeCamera telescope;
        private readonly DownwardPanoramaCamera downwardPanorama;
        private readonly VirtualPanoramaCamera virtualPanorama;
        private readonly InstrumentSensor sensor;

        /// <summary>
        ///     Initializes a new instance of the <see cref="CameraManager" /> class.
        /// </summary>
        /// <param name="sensor">Instrument sensor.</param>
        public CameraManager(InstrumentSensor sensor)
        {
            this.sensor = sensor;

            // The sequence is lazy, so each enumeration repeats every instrument check.
            var cameras = this.ListAvailableCameras();

            // Materializing once means the six Contains checks below share a single pass over the
            // instrument instead of one pass each.
            var activeCameras = cameras as CameraInformation[] ?? cameras.ToArray();

            // Primary must be built before the telescope, which receives this.primary at
            // construction; when no primary camera exists, the telescope is given null.
            this.primary = activeCameras.Contains(CameraInformation.Primary) ? new ImagingCamera(this.sensor, CameraInformation.Primary) : null;
            this.excentricalDefault = activeCameras.Contains(CameraInformation.ExcentricalDefault) ? new ExcentricalDefaultCamera(this.sensor, CameraInformation.ExcentricalDefault) : null;
            this.excentricalPanorama = activeCameras.Contains(CameraInformation.ExcentricalPanorama) ? new ExcentricalPanoramaCamera(this.sensor, CameraInformation.ExcentricalPanorama) : null;
            this.telescope = activeCameras.Contains(CameraInformation.Telescope) ? new TelescopeCamera(this.sensor, CameraInformation.Telescope, this.primary) : null;
            this.downwardPanorama = activeCameras.Contains(CameraInformation.DownwardPanorama) ? new DownwardPanoramaCamera(this.sensor, CameraInformation.DownwardPanorama) : null;
            this.virtualPanorama = activeCameras.Contains(CameraInformation.VirtualPanorama) ? new VirtualPanoramaCamera(this.sensor, CameraInformation.VirtualPanorama) : null;
        }

        /// <inheritdoc />
        public IEnumerable<CameraInformation> ListAvailableCameras()
        {
            // The yield order differs from the order the fields are built in, and nothing here
            // depends on it.
            if (this.sensor.Instrument.HasCameraFeature(CameraInformation.Telescope))
            {
                yield return CameraInformation.Telescope;
            }

            if (this.sensor.Instrument.HasCameraFeature(CameraInformation.ExcentricalDefault))
            {
                yield return CameraInformation.ExcentricalDefault;
            }

            if (this.sensor.Instrument.HasCameraFeature(CameraInformation.ExcentricalPanorama))
            {
                yield return CameraInformation.ExcentricalPanorama;
            }

            if (this.sensor.Instrument.HasCameraFeature(CameraInformation.Primary))
            {
                yield return CameraInformation.Primary;
            }

            if (this.sensor.Instrument.HasCameraFeature(CameraInformation.DownwardPanorama))
            {
                yield return CameraInformation.DownwardPanorama;
            }

            // The virtual panorama is gated on general camera availability rather than on a camera
            // feature of its own.
            if (this.sensor.Instrument.IsCameraAvailable())
            {
                yield return CameraInformation.VirtualPanorama;
            }
        }

        /// <inheritdoc />
        public bool HasCamera(CameraInformation cameraInformation)
        {
            // Any stops at the first match, so asking for Telescope runs only the first instrument
            // check, while VirtualPanorama or an absent kind runs all six.
            return this.ListAvailableCameras().Any(c => c == cameraInformation);
        }

        /// <inheritdoc />
        public ICamera GetCamera(CameraInformation cameraInfo)
        {
            // Availability is checked at call time, but the fields were set at construction. A
            // camera reported now but absent then passes this check and yields null from the
            // switch.
            if (!this.HasCamera(cameraInfo))
            {
                throw new ArgumentException("Unknown camera.");
            }

            switch (cameraInfo)
            {
                case CameraInformation.Primary:
                    return this.primary;
                case CameraInformation.ExcentricalDefault:
                    return this.excentricalDefault;
                case CameraInformation.ExcentricalPanorama:
                    return this.excentricalPanorama;
                case CameraInformation.Telescope:
                    return this.telescope;
                case CameraInformation.DownwardPanorama:
                    return this.downwardPanorama;
                case CameraInformation.VirtualPanorama:
                    return this.virtualPanorama;
                default:
                    throw new ArgumentException("Unknown camera.");
            }
        }

        internal void SetImage(CameraInformation cameraInfo, byte[] image, CameraImageSettings imageProperties, WhiteBalanceType whiteBalance)
        {
            // An unavailable camera throws ArgumentException from GetCamera. A null camera skips
            // processing through the null-conditional call.
            var camera = this.GetCamera(cameraInfo);
            ((VideoCameraBase)camera)?.ProcessImage(image, imageProperties, whiteBalance);
        }

        /// <summary>
        /// Only four cameras are notified, in a fixed order; the downward and virtual panorama
        /// cameras receive no errors.
        /// </summary>
        internal void HandleError(BrasatecException exception)
        {
            this.telescope?.ReportError(exception);
            this.excentricalDefault?.ReportError(exception);
            this.excentricalPanorama?.ReportError(exception);
            this.primary?.ReportError(exception);
        }

        /// <summary>
        /// Same four cameras and order as HandleError; absent ones are skipped.
        /// </summary>
        internal void ApplyUpdate(PanoramaUpdateEvent update)
        {
            this.telescope?.PushUpdate(update);
            this.excentricalDefault?.PushUpdate(update);
            this.excentricalPanorama?.PushUpdate(update);
            this.primary?.PushUpdate(update);
        }

        /// <summary>
        /// The same stream instance is handed to each present camera in turn: telescope,
        /// excentrical default, excentrical panorama, then primary.
        /// </summary>
        internal void ApplyUpdateFromStream(PanoramaUpdateEvent update, Stream stream)
        {
            this.telescope?.ProcessStream(update, stream);
            this.excentricalDefault?.ProcessStream(update, stream);
            this.excentricalPanorama?.ProcessStream(update, stream);
            this.primary?.ProcessStream(update, stream);
        }

        internal void SetPanoramaState(CameraInformation cameraInfo, PanoramaState state)
        {
            var camera = this.GetCamera(cameraInfo);

            // The null check comes first so that neither the cast nor HasFeature runs on a missing
            // camera. The feature is then cast to PanoramaCapture to reach SetState.
            if ((camera != null) && ((VideoCameraBase)camera).HasFeature(CameraFeatureType.Panoramic))
            {
                ((PanoramaCapture)camera.GetFeature<ICameraFeaturePanorama>(CameraFeatureType.Panoramic)).SetState(state);
            }
        }

        /// <inheritdoc />
        public InterfaceType InterfaceType => InterfaceTypeVision.Vision;

        /// <summary>
        /// Recalibrates a single camera; it throws for a camera the instrument does not report and
        /// does nothing when the field is null.
        /// </summary>
        internal void Activate(CameraInformation cameraInfo)
        {
            var camera = this.GetCamera(cameraInfo);
            ((VideoCameraBase)camera)?.UpdateCalibration();
        }

        /// <summary>
        /// Reloads imaging properties on every camera object that exists, including the two
        /// panorama cameras that HandleError and ApplyUpdate leave out.
        /// </summary>
        public void Stop()
        {
            this.telescope?.LoadImagingProperties();
            this.excentricalDefault?.LoadImagingProperties();
            this.excentricalPanorama?.LoadImagingProperties();
            this.primary?.LoadImagingProperties();
            this.downwardPanorama?.LoadImagingProperties();
            this.virtualPanorama?.LoadImagingProperties();
        }

        /// <summary>
        /// Applies settings to the primary camera only, and does nothing when the instrument has
        /// none.
        /// </summary>
        public void Start()
        {
            this.primary?.ApplyCameraSettings();
        }

        /// <inheritdoc />
        public Stream DecodeH264Frame(byte[] h264buffer, int width, int height)
        {
            // Throws on every call regardless of its arguments, so no frame is ever decoded here.
            throw new Brimeto.Brasatec.OperationNotSupportedException("DecodeH264Frame is not supported");
        }
    }
}
