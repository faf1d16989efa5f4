/*
 * Builds the set of calibration procedures the instrument offers and manages the step states of
 * the one currently active. The constructor always creates five calibrators and adds two optional
 * pairs depending on the instrument at creation time. The Calibrations property enumerates
 * whichever calibrators exist, in a fixed order. InjectStates marks steps of the active
 * calibration as Removed. Each calibrator receives both the sensor and this adapter.
 */
namespace DeviceMessages
{
     
    #region Using Directives

    using System.Collections.Generic;
    using System.Linq;
    using Brimeto.Brasatec.DriverCommon.Interfaces.Calibration;
    using Brimeto.Brasatec.Interfaces.Calibration;

    #endregion

    internal class SensorCalibrationAdapter : BrasatecCalibrationBase
    {
        private readonly CompensatorCalibrator compensatorCalibration;
        private readonly PrismAutolockCalibration prismAutolockCalibration;
        private readonly AutolockResetCalibration autolockResetCalibration;
        private readonly CameraCalibrationDriver cameraCalibration;
        private readonly AutoFocusCalibrationDriver autoFocusCalibration;
        private readonly AutomaticCameraCalibration automaticCameraCalibration;
        private readonly CameraResetCalibration cameraResetCalibration;
        private readonly LaserPointerCalibrator laserPointerCalibration;
        private readonly FocusCalibrationDriver focusCalibration;

        public SensorCalibrationAdapter(InstrumentSensor sensor)
        {
            this.compensatorCalibration = new CompensatorCalibrator(sensor, this);
            this.autolockResetCalibration = new AutolockResetCalibration(sensor, this);
            this.cameraCalibration = new CameraCalibrationDriver(sensor, this);
            this.prismAutolockCalibration = new PrismAutolockCalibration(sensor, this);
            this.autoFocusCalibration = new AutoFocusCalibrationDriver(sensor, this);
            // The camera and laser checks run only once, here. If the instrument changes later,
            // the set of calibrations stays as built until a new adapter is created.
            if (sensor.Instrument.IsAnyCameraAvailable())
            {
                this.automaticCameraCalibration = new AutomaticCameraCalibration(sensor, this);
                this.cameraResetCalibration = new CameraResetCalibration(sensor, this);
            }
            if (sensor.Instrument.IsLaserOn())
            {
                this.laserPointerCalibration = new LaserPointerCalibrator(sensor, this);
                this.focusCalibration = new FocusCalibrationDriver(sensor, this);
            }
        }

        /// <summary>
        /// The order is compensator, prism autolock, autolock reset, camera and autofocus, then the
        /// camera pair and the laser pair when present.
        /// </summary>
        protected override IEnumerable<CalibrationContainer> Calibrations
        {
            get
            {
                yield return this.compensatorCalibration;
                yield return this.prismAutolockCalibration;
                yield return this.autolockResetCalibration;
                yield return this.cameraCalibration;
                yield return this.autoFocusCalibration;
                // Each optional pair is assigned together in the constructor, so testing the first
                // field of a pair decides both.
                if (this.automaticCameraCalibration != null)
                {
                    yield return this.automaticCameraCalibration;
                    yield return this.cameraResetCalibration;
                }
                if (this.laserPointerCalibration != null)
                {
                    yield return this.laserPointerCalibration;
                    yield return this.focusCalibration;
                }
            }
        }

        internal void InjectStates()
        {
            // With no active calibration type, there is nothing to change.
            if (this.ActiveCalibrationType != CalibrationType.None)
            {
                CalibrationContainer calibration = this.GetCalibration(this.ActiveCalibrationType);
                // Step states listed here are left as they are; a step in any other state is
                // replaced.
                CalibrationState[] calibrationStateArray = new CalibrationState[]
                {
                    CalibrationState.Removed,
                    CalibrationState.NotOk,
                    CalibrationState.NotDone
                };
                // When no calibration is found for the active type, no steps are touched.
                if (calibration != null)
                {
                    foreach (ICalibrationStep step in calibration.Steps)
                    {
                        // A step already in Removed, NotOk or NotDone keeps its state, and any
                        // other state becomes Removed. After the loop, every step of the active
                        // calibration is in one of those three states. The cast requires each step
                        // to be a CalibrationStep.
                        if (!calibrationStateArray.Contains(step.State))
                        {
                            ((CalibrationStep)step).InjectState(CalibrationState.Removed);
                        }
                    }
                }
            }
        }
    }
}
