/*
 * Mock servo that turns only by angle and hands the motion to the parent sensor's simulator. The
 * parameter overload of TurnTo wraps its argument in TurnToSettings and calls the settings
 * overload. That overload clears the cancel flag, checks for sensor errors, marks the servo as
 * Turning and runs the simulator with a callback that reads the flag. CancelTurnTo sets that flag,
 * so it only has an effect while a turn is running. No turn-to features are supported.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec.DriverCommon.Interfaces.Servo;
using Brimeto.Brasatec.Interfaces.Servo;

namespace Brimeto.Brasatec.Driver.MockBase.Features
{
    /// <inheritdoc />
    /// <summary>
    /// This class is an implementation of the BrasatecServoBase class
    /// </summary>
    public class BrasatecServo : BrasatecServoBase
    {
        private readonly MockSensorBase _parentSensor;

        /// <inheritdoc />
        public BrasatecServo(MockSensorBase sensor)
        {
            _parentSensor = sensor;
        }

        /// <inheritdoc />
        public override ITurnToFeature CreateTurnToFeature(TurnToFeatureType turnToFeatureType)
        {
            throw new ArgumentException("Turn to feature type is not supported.", "Turn to feature type");
        }

        /// <inheritdoc />
        public override void TurnTo(ITurnToParameter parameter)
        {
            if (null == parameter)
            {
                throw new ArgumentNullException("Parameter");
            }
            TurnTo(new TurnToSettings(parameter));
        }

        /// <inheritdoc />
        public override void TurnTo(TurnToSettings turnToSettings)
        {
            // The flag is cleared first so that a cancel left over from an earlier turn cannot
            // stop this one.
            IsTurnCanceled = false;

            if (null == turnToSettings)
            {
                throw new ArgumentNullException("Turn to settings.");
            }

            _parentSensor.ThrowSensorErrors();

            try
            {
                TurnToState = TurnToState.Turning;
                // Only angle parameters are handled; any other parameter type throws inside the
                // try, so the state still returns to AtRest.
                if (turnToSettings.Parameter is ITurnToParameterAngle turnToParameterAngle)
                {
                    // The lambda reads IsTurnCanceled each time it is called, so a CancelTurnTo
                    // made after the turn starts can still reach the simulator.
                    _parentSensor.Simulator.TurnTo(turnToParameterAngle.Angles, () => IsTurnCanceled);
                }
                else
                {
                    throw new ArgumentException("Unsupported ITurnToParameter.", "Turn to settings");
                }
            }
            finally
            {
                // AtRest is restored even when the simulator or the type check throws, so a later
                // CancelTurnTo correctly reports that the sensor is not turning.
                TurnToState = TurnToState.AtRest;
            }
        }

        /// <inheritdoc />
        public override void CancelTurnTo()
        {
            _parentSensor.ThrowSensorErrors(true);

            // A cancel is accepted only while TurnToState is Turning, which is the span between
            // the two assignments in TurnTo.
            if (TurnToState == TurnToState.AtRest)
            {
                throw new NotSupportedModeException("Sensor is not turning.");
            }

            IsTurnCanceled = true;
        }

        /// <inheritdoc />
        public override IEnumerable<TurnToParameterType> ListSupportedTurnToParameterTypes()
        {
            yield return TurnToParameterType.Angle;
        }

        /// <inheritdoc />
        public override IEnumerable<TurnToFeatureType> ListSupportedTurnToFeatureTypes(TurnToParameterType turnToParameterType) => Enumerable.Empty<TurnToFeatureType>();

        /// <inheritdoc />
        public override ITurnToParameter CreateTurnToParameter(TurnToParameterType turnToParameterType)
        {
            if (turnToParameterType != TurnToParameterType.Angle)
            {
                throw new ArgumentException("Unsupported turn to parameter.", "turn to parameter type");
            }
            return new TurnToParameterAngle(0.0, Math.PI, Math.PI, 2 * Math.PI);
        }

        /// <summary>
        /// Set by CancelTurnTo, cleared at the start of every TurnTo, and polled by the simulator
        /// callback.
        /// </summary>
        private bool IsTurnCanceled { get; set; }
    }
}
