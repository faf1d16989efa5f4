/*
 * Adapts an instrument sensor to the measurement base class. It offers Prism and Homing
 * measurements, builds precision parameters from the instrument's last reported standard
 * deviations, and runs measurements. Measure checks the settings and requires a configured target
 * for Prism. It then wraps the instrument call in CommandBegin/CommandEnd while MeasurementState
 * moves from Active back to Inactive. CancelMeasure and UpdateMeasurementRunning work through that
 * same state: cancelling marks it Canceled so Measure throws once the instrument returns, and a
 * "not running" report while Active releases the instrument's measurement.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Observations;
using Brimeto.Brasatec.Interfaces.TotalStation;
using Brimeto.Brasatec.Interfaces.TotalStation.Observations;
using Brimeto.Brasatec.Interfaces.TotalStation.Targets;

namespace DeviceMessages
{
   
    internal class BrasatecTotalStationMeasurement : BrasatecMeasurementBase
    {
        /// <summary>
        /// Sensor that gives access to the instrument, connection checks and command bracketing;
        /// every operation here goes through it.
        /// </summary>
        private readonly InstrumentSensor _sensor;

        internal BrasatecTotalStationMeasurement(InstrumentSensor sensor)
        {
            _sensor = sensor;
        }

        public override IEnumerable<MeasurementType> ListSupportedMeasurementTypes()
        {
            yield return MeasurementType.Homing;
            yield return MeasurementType.Prism;
        }

        /// <summary>
        /// Prism allows Distance and Directions, while Homing allows only Directions; Measure uses
        /// this list to reject settings. Because this is an iterator, the exception for other types
        /// is raised only when the result is enumerated.
        /// </summary>
        public override IEnumerable<MeasurementParameterType> ListSupportedMeasurementParameterTypes(MeasurementType measurementType)
        {
            switch (measurementType)
            {
                case MeasurementType.Prism:
                    yield return MeasurementParameterType.Distance;
                    yield return MeasurementParameterType.Directions;
                    yield break;
                case MeasurementType.Homing:
                    yield return MeasurementParameterType.Directions;
                    yield break;
                default:
                    throw new ArgumentException("Unsupported measurement type.", "measurementType");
            }
        }

        /// <summary>
        /// Each new parameter starts from the standard deviation the instrument last reported for
        /// that kind of observation, followed by fixed numeric arguments.
        /// </summary>
        public override IMeasurementParameter CreateMeasurementParameter(
            MeasurementParameterType measurementParameterType)
        {
            switch (measurementParameterType)
            {
                case MeasurementParameterType.Distance:
                    return new MeasurementParameterDistancePrecision(_sensor.Instrument.GetLastStdDevDistance(), 0.0001, 0.1);
                case MeasurementParameterType.Directions:
                    return new MeasurementParameterDirectionalPrecision(_sensor.Instrument.GetLastStdDevDirection(), 0d, 0.1);
                default:
                    throw new ArgumentException("Unsupported measurement parameter type.", "measurementParameterType");
            }
        }

        /// <summary>
        /// The state is set to Canceled before the instrument is told to stop, so Measure sees
        /// Canceled when its instrument call returns and throws instead of returning the result.
        /// </summary>
        public override void CancelMeasure()
        {
            _sensor.CheckConnected();

            MeasurementState = MeasurementState.Canceled;
            _sensor.Instrument.CancelMeasurement();
        }

        public override IObservationContainer Measure(MeasurementSettings measurementSettings)
        {
            if (measurementSettings == null)
                throw new ArgumentNullException("measurementSettings");

            switch (measurementSettings.MeasurementType)
            {
                case MeasurementType.Prism:
                case MeasurementType.Homing:
                    break;
                default:
                    throw new ArgumentException("Invalid measurement type.", "measurementSettings");
            }

            // Every parameter type in the settings must appear in this list, e.g. a Distance
            // parameter with a Homing measurement is rejected.
            var supportedMeasurementParameterTypes = ListSupportedMeasurementParameterTypes(measurementSettings.MeasurementType);
            if (measurementSettings.MeasurementParameters.Any(p => 
                !supportedMeasurementParameterTypes.Contains(p.Type)))
            {
                throw new ArgumentException("Measurement settings contain parameters which are not in the list of " +
                    "supported types.", "measurementSettings");
            }

            // Only Prism measurements need a target; Homing runs without one.
            if (_sensor.GetInterface<IBrasatecTargets>(InterfaceTypeTotalStation.Target).GetTarget() == null && 
                measurementSettings.MeasurementType == MeasurementType.Prism)
            {
                throw new NoTargetConfiguredException();
            }

            // Only the first parameter of each kind is used; if one is absent, a standard
            // deviation of 0 is passed to the instrument.
            var distancePrecision = measurementSettings.MeasurementParameters.OfType<IMeasurementParameterDistancePrecision>()
                .FirstOrDefault();
            var directionPrecision = measurementSettings.MeasurementParameters.OfType<IMeasurementParameterDirectionalPrecision>()
                .FirstOrDefault();
            var distanceSD = distancePrecision == null ? 0d : distancePrecision.StandardDeviation;
            var directionSD = directionPrecision == null ? 0d : directionPrecision.StandardDeviation;

            _sensor.CommandBegin("Measure");
            try
            {
                MeasurementState = MeasurementState.Active;
                // The boolean selects a prism measurement (true) or homing (false).
                var result = _sensor.Instrument.Measure(measurementSettings.MeasurementType ==
                    MeasurementType.Prism, distanceSD, directionSD);

                // A cancel that arrived during the instrument call turns the result into an
                // OperationCanceledException.
                if (MeasurementState == MeasurementState.Canceled)
                    throw new Brimeto.Brasatec.OperationCanceledException("Measurement has been canceled");

                return result;
            }
            catch (Exception exception)
            {
                // Every failure, including the cancellation exception above, is routed through
                // LogAndThrowException.
                _sensor.LogAndThrowException(Logger.GetMethodName(), exception, "", "");
            }
            finally
            {
                // Runs on every path, so a Canceled state never carries over into the next
                // Measure.
                _sensor.CommandEnd();
                MeasurementState = MeasurementState.Inactive;
            }
            // Reached only if LogAndThrowException returns instead of throwing.
            return null;
        }

        /// <summary>
        /// When the instrument reports that no measurement is running while the state is still
        /// Active, ReleaseMeasurement is called on the instrument. Other reports are ignored.
        /// </summary>
        public void UpdateMeasurementRunning(bool measurementRunning)
        {
            if (!measurementRunning)
            {
                // A report that arrives after Measure's finally block has reset the state, or
                // after a cancel, does nothing.
                if (MeasurementState == MeasurementState.Active)
                {
                    _sensor.Instrument.ReleaseMeasurement();
                }
            }
        }
    }
}
