/*
 * Exposes one target-aiming setting, the lost-target follow time, through the base aiming
 * interface. Callers create a parameter bounded by the instrument's minimum and maximum range
 * values, fill it in, and pass it to SetTargetAimingParameter, which writes it with SetDelay.
 * GetTargetAimingParameter builds a fresh parameter and fills it from GetTimeSeconds. The device
 * get and set calls are each wrapped in the shared sensor's CommandBegin/CommandEnd pair.
 */
namespace DeviceMessages
{
    using System;
    using System.Collections.Generic;
    using Brimeto.Brasatec.DriverCommon;
    using Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.TargetAiming;
    using Brimeto.Brasatec.Interfaces.TotalStation.TargetAiming;
    
    internal class TargetAimingController : BrasatecTargetAimingBase
    {
        /// <summary>
        /// Shared sensor that gives access to the instrument, and to the command bracketing and
        /// logging used by the get and set paths.
        /// </summary>
        private readonly InstrumentSensor sensor;

        public TargetAimingController(InstrumentSensor sensor)
        {
            this.sensor = sensor;
        }

        /// <inheritdoc />
        public override IEnumerable<TargetAimingParameterType> ListSupportedParameterTypes()
        {
            // This is the only type yielded, and GetTargetAimingParameter and CreateParameter
            // reject any other value, so this list and those checks must change together.
            yield return TargetAimingParameterType.LostTargetFollowTime;
        }

        /// <inheritdoc />
        public override void SetTargetAimingParameter(ITargetAimingParameter parameter)
        {
            // Both argument checks run before any device command starts, so a rejected argument
            // never opens a CommandBegin bracket.
            if (parameter == null)
            {
                throw new ArgumentNullException("parameter");
            }
            else if (!(parameter is ITargetAimingParameterLostTargetFollowTime))
            {
                throw new ArgumentException("Invalid TargetAiming.", "parameter");
            }

            DoSetTargetAiming(parameter);
        }

        /// <inheritdoc />
        public override ITargetAimingParameter GetTargetAimingParameter(TargetAimingParameterType parameter)
        {
            if (parameter != TargetAimingParameterType.LostTargetFollowTime)
            {
                throw new ArgumentException("Unsupported parameter type. Use ListSupportedParameterTypes to see which are supported.");
            }

            // Going through CreateParameter gives the result the instrument's current min/max
            // bounds before the device value is stored into it.
            var targetAiming = (ITargetAimingParameterLostTargetFollowTime)this.CreateParameter(parameter);
            targetAiming.LostTargetFollowTime = DoGetTargetAiming();
            return targetAiming;
        }

        /// <inheritdoc />
        public override ITargetAimingParameter CreateParameter(TargetAimingParameterType parameterType)
        {
            if (parameterType != TargetAimingParameterType.LostTargetFollowTime)
            {
                throw new ArgumentException("Unsupported parameter type. Use ListSupportedParameterTypes to see which are supported.");
            }

            // The bounds are read from the instrument on every call rather than cached.
            double min = this.sensor.Instrument.GetMinimumRange();
            double max = this.sensor.Instrument.GetMaximumRange();
            return new TargetAimingParameterLostTargetFollowTime(min, max);
        }

        private void DoSetTargetAiming(ITargetAimingParameter targetAimingParameter)
        {
            // Stays 0 when Type is not LostTargetFollowTime, so such a parameter would send a zero
            // delay to the device.
            double timeInSeconds = 0;
            if (targetAimingParameter.Type == TargetAimingParameterType.LostTargetFollowTime)
            {
                var lockTimeInSecond = targetAimingParameter as ITargetAimingParameterLostTargetFollowTime;
                if (lockTimeInSecond != null)
                {
                    timeInSeconds = lockTimeInSecond.LostTargetFollowTime;
                }
            }

            this.sensor.CommandBegin("SetTargetLostScanTime");

            try
            {
                this.sensor.Instrument.SetDelay(timeInSeconds);
            }
            catch (Exception exception)
            {
                // The failure goes to the sensor for logging and rethrow, while the finally block
                // still closes the command bracket.
                this.sensor.LogAndThrowException(Logger.GetMethodName("DoSetTargetAiming"), exception);
            }
            finally
            {
                this.sensor.CommandEnd();
            }
        }

        private double DoGetTargetAiming()
        {
            this.sensor.CommandBegin("GetTargetLostScanTime");

            try
            {
                // There is no catch here, so a device failure propagates without the sensor's
                // logging, but the finally block still ends the command.
                return this.sensor.Instrument.GetTimeSeconds();
            }
            finally
            {
                this.sensor.CommandEnd();
            }
        }
    }
}
