/*
 * Exposes a sensor's instrument as a servo that can turn to a full angle set, a horizontal angle
 * or a vertical angle, and can stop turning. Both TurnTo overloads check their input and hand off
 * to DoTurnTo. DoTurnTo wraps the instrument call in the sensor's CommandBegin and CommandEnd and
 * moves TurnToState to Running and then Finished. UpdateTurnToState lets other code in the
 * assembly push a running flag into the same state. No turn-to features are offered.
 */
using System;
using System.Collections.Generic;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverCommon.Interfaces.Servo;
using Brimeto.Brasatec.Interfaces.Servo;

namespace DeviceMessages
{
  internal class TurnToServo : BrasatecServoBase
  {
    /// <summary>
    /// Supplies the instrument and the command bracketing used by every turn operation; it is set
    /// once in the constructor.
    /// </summary>
    private readonly InstrumentSensor sensor;

    public TurnToServo(InstrumentSensor sensor)
    {
      this.sensor = sensor;
    }

    public override ITurnToFeature CreateTurnToFeature(TurnToFeatureType turnToFeatureType)
    {
      throw new ArgumentException("CreateTurnToFeature is not supported.", "turnToFeatureType");
    }

    public override void TurnTo(ITurnToParameter parameter)
    {
      if (parameter == null)
        throw new ArgumentNullException("parameter");
      this.DoTurnTo(parameter);
    }

    /// <summary>
    /// Writes TurnToState only when it changes: true maps to Running and false to Finished, so
    /// repeating the same flag leaves the state alone.
    /// </summary>
    internal void UpdateTurnToState(bool servoRunning)
    {
      if (servoRunning)
      {
        if (this.TurnToState != TurnToState.Running)
          this.TurnToState = TurnToState.Running;
      }
      else if (this.TurnToState != TurnToState.Finished)
      {
        this.TurnToState = TurnToState.Finished;
      }
    }

    public override void TurnTo(TurnToSettings turnToSettings)
    {
      if (turnToSettings == null)
        throw new ArgumentNullException("turnToSettings");
      ITurnToParameter parameter = turnToSettings.Parameter;
      if (parameter != null)
      {
        this.DoTurnTo(parameter);
      }
      else
      {
        // A settings object without a parameter gets an ArgumentException, not the
        // ArgumentNullException raised for a null settings object.
        throw new ArgumentException("Unsupported ITurnToParameter.", "turnToSettings");
      }
    }

    public override void CancelTurnTo()
    {
      // Stopping runs after the connection check but outside the CommandBegin and CommandEnd pair
      // that DoTurnTo uses.
      this.sensor.CheckConnected();
      this.sensor.Instrument.StopTurning();
    }

    private void DoTurnTo(ITurnToParameter parameter)
    {
      this.sensor.CommandBegin("TurnTo");
      try
      {
        this.TurnToState = TurnToState.Running;
        // Each cast relies on Type matching the object's interface; a mismatch makes the cast
        // throw, and the catch below handles it.
        switch (parameter.Type)
        {
          case TurnToParameterType.Angle:
            this.sensor.Instrument.TurnTo(((ITurnToParameterAngle) parameter).Angles);
            break;
          case TurnToParameterType.HorizontalAngle:
            this.sensor.Instrument.TurnToHorizontalAngle(((ITurnToParameterHorizontalAngle) parameter).HorizontalAngle);
            break;
          case TurnToParameterType.VerticalAngle:
            this.sensor.Instrument.TurnToVerticalAngle(((ITurnToParameterVerticalAngle) parameter).VerticalAngle);
            break;
          default:
            // Because this throw is inside the try, unknown types are also passed to
            // LogAndThrowException.
            throw new ArgumentException("Unsupported ITurnToParameter.", "parameter");
        }
      }
      catch (Exception ex)
      {
        ((SensorBase) this.sensor).LogAndThrowException(Logger.GetMethodName("DoTurnTo"), ex, "", new object[] { "" });
      }
      finally
      {
        // Runs even when the turn fails, so the state always ends as Finished and CommandEnd
        // always pairs the CommandBegin above.
        this.TurnToState = TurnToState.Finished;
        this.sensor.CommandEnd();
      }
    }

    public override IEnumerable<TurnToParameterType> ListSupportedTurnToParameterTypes()
    {
      yield return TurnToParameterType.Angle;
      yield return TurnToParameterType.HorizontalAngle;
      yield return TurnToParameterType.VerticalAngle;
    }

    public override IEnumerable<TurnToFeatureType> ListSupportedTurnToFeatureTypes(
      TurnToParameterType turnToParameterType)
    {
      // Yields an empty sequence for every parameter type, which matches CreateTurnToFeature
      // always throwing.
      yield break;
    }

    public override ITurnToParameter CreateTurnToParameter(
      TurnToParameterType turnToParameterType)
    {
      switch (turnToParameterType)
      {
        case TurnToParameterType.Angle:
          // The four vertical-angle limits are read from the instrument when the parameter is
          // created, not when it is used.
          return new TurnToParameterAngle(this.sensor.Instrument.MinLimitVerticalAngle, this.sensor.Instrument.MaxLimitVerticalAngle, this.sensor.Instrument.MinLimitVerticalAngleF2, this.sensor.Instrument.MaxLimitVerticalAngleF2);
        case TurnToParameterType.HorizontalAngle:
          return new TurnToParameterHorizontalAngle();
        case TurnToParameterType.VerticalAngle:
          return new TurnToParameterVerticalAngle(this.sensor.Instrument.MinLimitVerticalAngle, this.sensor.Instrument.MaxLimitVerticalAngle, this.sensor.Instrument.MinLimitVerticalAngleF2, this.sensor.Instrument.MaxLimitVerticalAngleF2);
        default:
          throw new ArgumentException("Unknown parameter type.", "turnToParameterType");
      }
    }
  }
}
