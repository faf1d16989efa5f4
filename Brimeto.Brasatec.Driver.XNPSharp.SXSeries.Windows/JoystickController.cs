/*
 * Controls joystick-style turning of the sensor's instrument. Callers list the supported turn
 * types, build a turn capped at the instrument's maximum deviation, then start and stop it.
 * Starting and stopping both wrap instrument calls in CommandBegin and CommandEnd on the shared
 * sensor, move the inherited TurningState, and pass any exception to the sensor's
 * LogAndThrowException. UpdateTurningState lets other code align that state with whether the
 * joystick is running.
 */
using System;
using System.Collections.Generic;
using Brimeto.Brasatec;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverCommon.Interfaces.Joystick;
using Brimeto.Brasatec.Interfaces.Joystick;

namespace DeviceMessages 
{
    class JoystickController : BrasatecJoystickBase
	{
	    private readonly InstrumentSensor sensor;

	    public JoystickController (InstrumentSensor sensor)
	    {
	        this.sensor = sensor;
	    }

	    public override IEnumerable<JoystickTurnType> ListSupportedTurnTypes()
	    {
	        yield return JoystickTurnType.PresetDirection;
	        yield return JoystickTurnType.VariableDirection;
	    }

	    public override IJoystickTurn CreateTurn(JoystickTurnType turnType)
		{
			if (!IsSupported(turnType))
			{
				throw new ArgumentException("Unsupported turn type. Use ListAllTurnTypes() to get supported types.", "turnType");
			}

			switch (turnType)
			{
					case JoystickTurnType.PresetDirection:
					{
						return new JoystickTurnPresetDirection(sensor.Instrument.MaxDeviation);
					}
					case JoystickTurnType.VariableDirection:
					{
						return new JoystickTurnVariableDirection(sensor.Instrument.MaxDeviation);
					}
			}

			// Reached only if IsSupported accepts a type that this switch has no case for.
			throw new ArgumentOutOfRangeException(turnType.ToString());
		}

	    public override void StartJoystick(IJoystickTurn turn)
		{
			if (turn == null)
			{
				throw new ArgumentNullException("turn");
			}

			if (IsSupported(turn.Type) == false)
			{
				throw new ArgumentException("Unsupported turn parameter", "turn");
			}

			sensor.CommandBegin("StartJoystick");

			try
			{
				double yawChange;
				double hDist;
				// Converts the turn into a yaw change and hDist, giving the instrument's minimum
				// face tolerance to the conversion.
				MapJoystickTurnToDirection(turn, sensor.Instrument.MinimumFaceTolerance, out yawChange, out hDist);

				TurningState = TurningState.Starting;
				sensor.Instrument.SetSpeeds(yawChange, hDist);
				// Turning is set only after SetSpeeds returns without throwing.
				TurningState = TurningState.Turning;
			}
			catch (NotConnectedException exception)
			{
				TurningState = TurningState.Turning;
				sensor.LogAndThrowException(Logger.GetMethodName("StartJoystick"), exception, "", "");
			}
			catch (Exception exception)
			{
				TurningState = TurningState.Ready;
				sensor.LogAndThrowException(Logger.GetMethodName("StartJoystick"), exception, "", "");
			}
			finally
			{
				// Runs on every path, including after LogAndThrowException, so each CommandBegin
				// is matched.
				sensor.CommandEnd();
			}
		}

	    /// <summary>
	    /// Writes the state only when it differs: true while Starting gives Turning, and false
	    /// while Stopping gives Ready.
	    /// </summary>
	    internal void UpdateTurningState(bool joystickRunning)
		{
			if (joystickRunning)
			{
				if (TurningState != TurningState.Turning)
					TurningState = TurningState.Turning;
			}

			if (joystickRunning == false)
			{
				if (TurningState != TurningState.Ready)
					TurningState = TurningState.Ready;
			}
		}

	    public override void StopJoystick()
		{
			sensor.CommandBegin("StopJoystick");

			try
			{
				// Captured before the state is overwritten with Stopping. From Ready the
				// instrument gets Halt; from any other state, such as Turning, it gets
				// HaltAndWait.
				var slowDown = TurningState != TurningState.Ready;
				TurningState = TurningState.Stopping;

				if (slowDown == false)
				{
					sensor.Instrument.Halt();
				}
				else
				{
					sensor.Instrument.HaltAndWait();
				}

				TurningState = TurningState.Ready;
			}
			catch (NotConnectedException exception)
			{
				TurningState = TurningState.Ready;
				sensor.LogAndThrowException(Logger.GetMethodName("StopJoystick"), exception, "", "");
			}
			catch (Exception exception)
			{
				TurningState = TurningState.Turning;
				sensor.LogAndThrowException(Logger.GetMethodName("StopJoystick"), exception, "", "");
			}
			finally
			{
				sensor.CommandEnd();
			}
		}
    }
}
