/*
 * Simulates joystick control for a mock instrument by offering two turn kinds, building turn
 * objects for them and forwarding start and stop requests to the simulator held by the shared
 * MockSensorBase. Start and stop first let the sensor raise any pending errors. They then move
 * TurningState through an intermediate state to its final one, and put back the earlier state if
 * the simulator call throws.
 */
using System;
using System.Collections.Generic;

using Brimeto.Brasatec.DriverCommon.Interfaces.Joystick;
using Brimeto.Brasatec.Interfaces.Joystick;

namespace Brimeto.Brasatec.Driver.MockBase.Features
{
  public class BrasatecJoystick : BrasatecJoystickBase
  {
    #region Private Field Members

    readonly MockSensorBase mockSensor;
    #endregion

    #region Constructors

    public BrasatecJoystick(MockSensorBase sensor) 
    {
      this.mockSensor = sensor;
    }

    #endregion
    public override IEnumerable<JoystickTurnType> ListSupportedTurnTypes()
    {
      yield return JoystickTurnType.HardcodedDirection;
      yield return JoystickTurnType.VariableDirection;
    }

    public override IJoystickTurn CreateTurn(JoystickTurnType turnType)
    {
      if (!IsSupported(turnType))
        throw new ArgumentException("Unsupported turn type. Use ListSupportedTurnTypes() to get supported types.",
          "Turn type");
      switch (turnType)
      {
        case JoystickTurnType.HardcodedDirection:
          // Both turn kinds are built with the same argument 1; its meaning lies in the turn
          // classes.
          return new JoystickTurnPresetDirection(1);
        case JoystickTurnType.VariableDirection:
          return new JoystickTurnVariableDirection(1);
        default:
          throw new ArgumentOutOfRangeException(turnType.ToString());
      }
    }

    public override void StartJoystick(IJoystickTurn turn)
    {
      if(turn==null)
        throw new ArgumentNullException("turn");
      if(!IsSupported(turn.Type))
        throw new ArgumentException("Given joystick turn is not supported.", "turn");
      // Sensor errors are raised before TurningState is touched, so such a failure leaves the
      // state as it was.
      mockSensor.ThrowSensorErrors();
      try
      {
        TurningState = TurningState.Starting;
        StartJoystickInternal(turn);
      }
      catch
      {
        // A failed start is reported as Stopped rather than being left at Starting.
        TurningState = TurningState.Stopped;
        throw;
      }
      TurningState = TurningState.Turning;
    }

    public override void StopJoystick()
    {
      mockSensor.ThrowSensorErrors();
      try
      {
        TurningState = TurningState.Stopping;
        mockSensor.Simulator.StopJoystick();
      }
      catch
      {
        // A failed stop is taken to mean the joystick is still turning.
        TurningState = TurningState.Turning;
        throw;
      }
      TurningState = TurningState.Stopped;
    }

    #region Implementation

    void StartJoystickInternal(IJoystickTurn turn)
    {
      IJoystickTurnPresetDirection preset = null;

      switch (turn.Type)
      {
        case JoystickTurnType.HardcodedDirection:
          
          preset = (IJoystickTurnPresetDirection) turn;
          // Speed is scaled by 100 and truncated to an int, so a speed of 0.555 is sent as 55.
          mockSensor.Simulator.StartJoystick(preset.Preset, (int) (preset.Speed*100));
          break;
        case JoystickTurnType.VariableDirection:
          var custom = (IJoystickTurnVariableDirection)turn;
          mockSensor.Simulator.StartJoystick(custom.HorizontalSpeed, custom.VerticalSpeed);
          break;
        
      }
    }

    #endregion


  }
}
