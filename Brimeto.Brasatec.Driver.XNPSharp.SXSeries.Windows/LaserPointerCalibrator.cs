using System;
using System.Collections.Generic;
using System.Linq;

using Brimeto.Brasatec;
using Brimeto.Brasatec.DriverCommon.Interfaces;
using Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation;
using Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Calibration;
using Brimeto.Brasatec.Interfaces;
using Brimeto.Brasatec.Interfaces.TotalStation;
using Brimeto.Brasatec.Interfaces.Calibration;
using Brimeto.Brasatec.Interfaces.TotalStation.Targets;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverCommon.Interfaces.Calibration;

namespace DeviceMessages
{
	/// <summary>
	/// Implementation of the laser pointer calibration interface for the SX-Series XNP driver.
	/// </summary>
	internal partial class LaserPointerCalibrator : Brimeto.Brasatec.Interfaces.TotalStation.Calibration.LaserCalibration
	{
        #region Private fields

		/// <summary>
		/// The XNP sensor.
		/// </summary>
		private readonly InstrumentSensor _sensor;

        /// <summary>
        /// The calibration base holding flags.
        /// </summary>
        private readonly BrasatecCalibrationBase _calibrationBase;

		/// <summary>
		/// Steps to be executed.
		/// </summary>
		private readonly CalibrationRunner _steps;
		
		/// <summary>
		/// Measurement on Face 1 measured on step 2
		/// </summary>
		private SphericalAngles _face1Measurement;
		/// <summary>
		/// Measurement on Face 2 measured on step 5
		/// </summary>
		private SphericalAngles _face2Measurement;
		/// <summary>
		/// Sloped distance on Face 1 measured on step 2
		/// </summary>
		private double _distance1Measurement;
		/// <summary>
		/// Sloped distance on Face 2 measured on step 5
		/// </summary>
		private double _distance2Measurement;

        #endregion

        /// <summary>
		/// Initializes a new instance of <see cref="LaserPointerCalibrator"/>.
		/// </summary>
		/// <param name="sensor">
		/// The XNP sensor this calibration is for.
		/// </param>
        /// <param name="calibrationBase">
        /// The base class holding some flags.
        /// </param>
        public LaserPointerCalibrator(InstrumentSensor sensor, BrasatecCalibrationBase calibrationBase)
		{
			_sensor = sensor;
            _calibrationBase = calibrationBase;

			var step1 = new CalibrationStepManual(ManualAction.PointLaserToTarget);
			Step1AimToTarget = step1;

            var step2 = new CalibrationStepAutomatic(AutomaticAction.Measure, MeasureAndUpdateFace1);
            Step2MeasureOnFace1 = step2;
            // Lets a cancel request stop the instrument while it is measuring.
            step2.SetCancelAction(_sensor.Instrument.StopMeasurement);

            var step3 = new CalibrationStepAutomatic(AutomaticAction.ChangeFace, ChangeFace);
            Step3ChangeFace = step3;

            var step4 = new CalibrationStepManual(ManualAction.PointLaserToTarget);
            Step4AimToTarget = step4;

            var step5 = new CalibrationStepAutomatic(AutomaticAction.Measure, MeasureAndUpdateFace2);
            Step5MeasureOnFace2 = step5;
            step5.SetCancelAction(_sensor.Instrument.StopMeasurement);

            Step6Result = new CalibrationStepResult(ProcessResults);

            var step7 = new CalibrationStepAutomatic(AutomaticAction.SaveResult, ApplyConstants);
			Step7ApplyResults = step7;

			// The order of the arguments sets the order in which the runner executes the steps.
			_steps = new CalibrationRunner(OnCalibrationStepChanged, step1, step2, step3, step4, step5, Step6Result, step7);
		}

		#region Other methods

		#region Processing

		private IEnumerable<ICalibrationResult> ProcessResults(IEnumerable<ICalibrationParameter> calibrationParameters)
		{
			CheckMeasurements(calibrationParameters);

			// Only the vertical component is derived here. The horizontal error is always reported
			// as zero.
			const double errorH = 0.0;

			// Relies on CheckMeasurements having put the smaller vertical angle in face 1. The
			// error is zero when the two readings sum to exactly 2pi. Example: 1.5700 and
			// 4.7140 rad give (1.5700 + 4.7140 - 6.2832) / 2 = 0.0004 rad.
			var errorV = (_face1Measurement.VerticalAngle + _face2Measurement.VerticalAngle - 2.0 * Math.PI)/2.0;
			
			yield return new CalibrationResultCollimationError(errorH, errorV);
		}

        private void CheckMeasurements(IEnumerable<ICalibrationParameter> calibrationParameters)
        {
			// Rejects a zero or negative face 2 distance before it is used as a divisor below.
			if (_distance2Measurement < double.Epsilon)
            {
                throw new ArgumentNullException("Distance measurement on Face 2 is invalid.");
            }

			// The relative difference is taken against the face 2 distance. Example: 100 m and 104
			// m give 0.038 and pass, while 100 m and 106 m give 0.057 and fail. A zero face 1
			// distance gives 1.0 and is rejected.
			var difference = Math.Abs(1.0 - _distance1Measurement / _distance2Measurement);

			const double maxDifference = 0.05;
			if (difference > maxDifference)
			{
                throw new CalibrationException("Distance on Face 1 and Face 2 differs too much! Maximum is 5%");
			}

			// The fields are swapped in place, so the order in which the faces were measured does
			// not matter. ProcessResults uses the sorted values. A second call, from step 7,
			// leaves them unchanged.
			if (_face1Measurement.VerticalAngle > _face2Measurement.VerticalAngle)
			{
				var temp = _face1Measurement;
				_face1Measurement = _face2Measurement;
				_face2Measurement = temp;
			}

            const double pi = Math.PI;
            const double pi2 = 2.0 * pi;
            // Face 1 must lie in [0, pi] and face 2 in [pi, 2pi]. A reading of exactly pi is
            // accepted on either side.
            bool status = _face1Measurement.VerticalAngle >= 0.0 && _face1Measurement.VerticalAngle <= pi &&
                          _face2Measurement.VerticalAngle >= pi && _face2Measurement.VerticalAngle <= pi2;
            if (!status) throw new CalibrationException("Measurements were not taken on both Face 1 and Face 2.");
        }

		#endregion

		private void MeasureAndUpdateFace1(IEnumerable<ICalibrationParameter> p)
		{
			GetMeasurement(out _face1Measurement, out _distance1Measurement);
		}

		private void ChangeFace(IEnumerable<ICalibrationParameter> p)
		{
			_sensor.Instrument.WaitForCompletion();
		}
		
		private void MeasureAndUpdateFace2(IEnumerable<ICalibrationParameter> p)
		{
			GetMeasurement(out _face2Measurement, out _distance2Measurement);
		}

		private void ApplyConstants(IEnumerable<ICalibrationParameter> calibrationParameters)
		{
			// Validates the stored measurements again before the save step completes.
			CheckMeasurements(calibrationParameters);
		}

		#endregion

		#region Implementation of Brimeto.Brasatec.Interfaces.TotalStation.Calibration.ILaserPointerCalibration

		/// <summary>
		/// The list of supported calibration parameter types for this calibration.
		/// </summary>
		/// <returns>
		/// An <see cref="IEnumerable{CalibrationParameterType}"/> that contains all the supported calibration parameter
		/// types.
		/// </returns>
		public override IEnumerable<CalibrationParameterType> ListSupportedParameterTypes()
		{
			// No parameter types are listed, so CreateParameter never returns a parameter.
			yield break;
		}

		/// <summary>
		/// Supported calibration requirement types - laser requirement.
		/// </summary>
		/// <returns>
		/// An <see cref="IEnumerable{CalibrationRequirementType}"/> that contains all the supported calibration requirement
		/// types.
		/// </returns>
		public override IEnumerable<CalibrationRequirementType> ListSupportedCalibrationRequirementTypes()
		{
			yield break;
		}

		/// <summary>
		/// Get the calibration requirement for calibrating try angle.
		/// </summary>
		/// <param name="type">
		/// The type.
		/// </param>
		/// <returns>
		/// An <see cref="ICalibrationRequirement"/> that defines requirements for laser calibration.
		/// </returns>
		public override ICalibrationRequirement GetCalibrationRequirement(CalibrationRequirementType type)
		{
			throw new NotSupportedException("Calibration Requirement type is not supported");
		}

		/// <summary>
		/// Get the calibration requirement, by specifying parameters.
		/// </summary>
		/// <param name="type">
		/// The calibration type.
		/// </param>
		/// <param name="parameters">
		/// The calibration parameters which will be used within the calibration.
		/// </param>
		/// <returns>
		/// The <see cref="ICalibrationRequirement"/>.
		/// </returns>
		public override ICalibrationRequirement GetCalibrationRequirement(CalibrationRequirementType type, IEnumerable<ICalibrationParameter> parameters)
		{
			return this.GetCalibrationRequirement(type);
		}

		/// <summary>
		/// Create a calibration parameter.
		/// </summary>
		/// <param name="type">
		/// The type.
		/// </param>
		/// <returns>
		/// A calibration parameter.
		/// </returns>
		public override ICalibrationParameter CreateParameter(CalibrationParameterType type)
		{
			if (!this.IsSupported(type))
			{
				throw new ArgumentException("Parameter Type is not supported.", "type");
			}

			throw new NotSupportedException("Calibration parameter type is not supported");
		}
		
		/// <summary>
		/// Runs calibration.
		/// </summary>
		/// <param name="parameters">
		/// The parameters.
		/// </param>
		public override void RunCalibrationBlocking(IEnumerable<ICalibrationParameter> parameters)
		{
			_sensor.CheckConnected();
			// Marks this calibration as active for the whole run.
			_calibrationBase.ActiveCalibrationType = this.Type;

			try
			{
                var target = _sensor.GetInterfaceInternal<IBrasatecTargets>().GetTarget() as ILaserPointerAdvancedTarget;
				// A target that is not an advanced laser pointer comes back as null and skips this
				// check.
				if (target != null && target.OperationMode == LaserPointerOperationMode.Stopped)
				{
					throw new NoLaserPointerException();
				}

				// A cancelled run is reported to the caller as an exception rather than a return
				// value.
				if (_steps.RunSteps(parameters.ToArray()) == CalibrationState.Cancelled)
				{
					throw new Brimeto.Brasatec.OperationCanceledException("Operation has been cancelled.");
				}
			}
			finally
			{
                // Resets the active type even when a step throws or the run is cancelled.
                _calibrationBase.ActiveCalibrationType = CalibrationType.None;
			}
		}

		/// <summary>
		/// Ends running calibration.
		/// </summary>
		/// <param name="asyncResult">
		/// The asyncResult.
		/// </param>
		public override void EndRunCalibration(IAsyncResult asyncResult)
		{
			AsyncHelper.EndMethod(asyncResult);
		}

		/// <summary>
		/// Gets calibration steps. These steps may be used to localize calibration steps, iterate over their properties and so on.
		/// </summary>
		public override IEnumerable<ICalibrationStep> Steps
		{
			get
			{
				return _steps.Steps;
			}
		}

		#endregion
	}
}
