/*
 * Simulates a measurement feature on top of the mock sensor. Measure validates the settings in
 * stages, pausing between them and checking a cancel flag that CancelMeasure sets, then asks the
 * simulator for the observations. MeasurementState is Measuring during each measurement and
 * returns to Idle afterwards, with CancelMeasure switching it to Canceling in between. Only angle
 * and full measurements are offered, and neither accepts any parameter type.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec.Driver.MockBase;
using Brimeto.Brasatec.Driver.MockTotalStation;
using Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Observations;
using Brimeto.Brasatec.Interfaces.TotalStation;
using Brimeto.Brasatec.Interfaces.TotalStation.Observations;
using Brimeto.Brasatec.Interfaces.TotalStation.Targets;
using Interfaces = Brimeto.Brasatec.Interfaces;
using OperationCanceledException = Brimeto.Brasatec.OperationCanceledException;

namespace CalibrationHosting
{
	internal class MockMeasurement : BrasatecMeasurementBase
    {
		private readonly MockSensor _mockSensor;
		/// <summary>
		/// Set by CancelMeasure and cleared at the start of each Measure; Measure checks it after
		/// each pause and after the simulator call.
		/// </summary>
		private bool _cancelMeasure;

		public MockMeasurement(MockSensor sensor)
		{
			_mockSensor = sensor;
		}

		public override IEnumerable<Interfaces.TotalStation.Observations.MeasurementType> ListSupportedMeasurementTypes()
		{
			yield return MeasurementType.Angle;
			yield return MeasurementType.Full;
		}

		/// <summary>
		/// Because this is an iterator, the ArgumentException for other types is raised when the
		/// result is enumerated, not when the method is called.
		/// </summary>
		public override IEnumerable<MeasurementParameterType> ListSupportedMeasurementParameterTypes(MeasurementType measurementType)
		{
			switch (measurementType)
			{
				case MeasurementType.Angle:
					yield break;
				case MeasurementType.Full:
					yield break;
				default:
					throw new ArgumentException("Unsupported measurement type.", nameof(measurementType));
			}
		}

		public override IMeasurementParameter CreateMeasurementParameter(MeasurementParameterType measurementParameterType)
		{
			throw new ArgumentException("Unsupported measurement parameter type.", nameof(measurementParameterType));
		}

		public override Interfaces.TotalStation.Observations.IObservationContainer Measure(MeasurementSettings measurementSettings)
		{
			if (measurementSettings == null)
				throw new ArgumentNullException("Measurement settings");

			// These checks run before the try block, so a failure here leaves MeasurementState
			// unchanged.
			_mockSensor.ThrowSensorErrors();

			try
			{
				_cancelMeasure = false;
				MeasurementState = MeasurementState.Measuring;

				if (!IsSupported(measurementSettings.MeasurementType))
					throw new ArgumentException("Unknown measurement type found.", "Measurement settings");


				MockSimulatorBase.WaitTimeOut(100);
				if(_cancelMeasure) throw new OperationCanceledException("Measurement Canceled");


				var supportedParameters = ListSupportedMeasurementParameterTypes(measurementSettings.MeasurementType);

				// Both supported types list no parameters, so settings with at least one parameter
				// give true here; for example, a single parameter of any type leads to the
				// ArgumentException after the next pause.
				var isAnyItemNotSupported = measurementSettings.MeasurementParameters.Any(p => !supportedParameters.Contains(p.Type));


				MockSimulatorBase.WaitTimeOut(100);
				if (_cancelMeasure) throw new OperationCanceledException("Measurement Canceled");

				if (isAnyItemNotSupported)
					throw new ArgumentException("Measurement settings contain parameters which are not in the list of supported types.", nameof(measurementSettings));


				MockSimulatorBase.WaitTimeOut(100);
				if(_cancelMeasure) throw new OperationCanceledException("Measurement Canceled");

				// Full measurement requires a target
				var brasatecTargets = _mockSensor.GetInterface<IBrasatecTargets>(InterfaceTypeTotalStation.Target);

				// Angle measurements skip this check; a full measurement with no configured target
				// fails here.
				if(measurementSettings.MeasurementType == MeasurementType.Full && brasatecTargets.GetTarget() == null)
					throw new NoTargetConfiguredException("The desired measurement type requires a target.");



	            MockSimulatorBase.WaitTimeOut(100);
	            if (_cancelMeasure) throw new OperationCanceledException("Measurement Canceled");

				var observations = _mockSensor.Simulator.Measure(measurementSettings);


				if(_cancelMeasure) throw new OperationCanceledException("Measurement Canceled");
				return observations;
			}
			finally
			{
				// Runs on success, cancellation and error alike, so a Canceling state set by
				// CancelMeasure also ends as Idle.
				MeasurementState = MeasurementState.Idle;
			}
		}

		public override void CancelMeasure()
		{
			_mockSensor.ThrowSensorErrors(true);
			// A cancel request outside a measurement changes nothing, so it cannot cancel a later
			// Measure, which also clears the flag.
			if (MeasurementState == MeasurementState.Measuring)
			{
				MeasurementState = MeasurementState.Canceling;
				_cancelMeasure = true;
			}
		}
    }
}
