/*
 * Exposes one motor status light through the status-light base class, using the instrument sensor
 * given at construction. Configuration queries report brightness 100 and the selectable states
 * Off, Blue and Red, with the current state being the last one set through this driver, or the
 * enum default before that. Setting a configuration runs between the sensor's CommandBegin and
 * CommandEnd and forwards each state to the instrument.
 */
using System;
using System.Collections.Generic;
using System.Runtime.CompilerServices;
using Brimeto.Brasatec;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverCommon.Interfaces.StatusLight;
using Brimeto.Brasatec.Interfaces.StatusLight;
using Brimeto.Brasatec.Interfaces.Vision;

namespace DeviceMessages
{
    internal class StatusLightDriver : BrasatecStatusLightBase
    {
        public StatusLightDriver(InstrumentSensor sensor) => instrumentSensor = sensor;

        public override IEnumerable<StatusLightType> ListSupportedStatusLightTypes()
        {
            yield return StatusLightType.MotorStatusLight;
        }

        public override IStatusLightConfiguration CreateStatusLightConfiguration(StatusLightType type)
        {
            if (!IsSupported(type))
                throw new NotSupportedException(string.Format("Status light type {0} is not Supported",
                    (object) type));
            return new StatusLightConfiguration(type, 100, StatusLightState.On, Get());
        }

        private static IEnumerable<StatusLightState> Get()
        {
            yield return StatusLightState.Off;
            yield return StatusLightState.Blue;
            yield return StatusLightState.Red;
        }

        public override IEnumerable<IStatusLightConfiguration> GetStatusLightConfiguration()
        {
            yield return new StatusLightConfiguration(StatusLightType.MotorStatusLight, 100,
                currentLightState, Get());
        }

        public override void SetStatusLightConfiguration(IEnumerable<IStatusLightConfiguration> statusLightConfiguration)
        {
            instrumentSensor.CommandBegin(nameof(SetStatusLightConfiguration));
            try
            {
                // Items are applied in order, so the last item sets the light. An unsupported type
                // partway through throws after earlier items were already sent.
                foreach (var configuration in statusLightConfiguration)
                {
                    if (configuration.LightType != StatusLightType.MotorStatusLight)
                        throw new NotSupportedException(string.Format("Status light type {0} is not Supported",
                            configuration.LightType));
                    // Recorded before the instrument call, so a failed call still leaves this
                    // state reported by GetStatusLightConfiguration.
                    currentLightState = configuration.LightState;
                    instrumentSensor.Instrument.SetStatusLightState(configuration.LightState);
                }
            }
            catch (Exception ex)
            {
                // This also wraps the NotSupportedException raised above, so callers see a
                // SensorException instead.
                instrumentSensor.LogAndThrowException(Logger.GetMethodName("SetStatusLightConfiguration"),
                    new SensorException("Failed to set status light configuration.", ex));
            }
            finally
            {
                // Runs on success and on failure, so each CommandBegin is matched by a CommandEnd.
                instrumentSensor.CommandEnd();
            }
        }

        private readonly InstrumentSensor instrumentSensor;
        private StatusLightState currentLightState;
    }
}
