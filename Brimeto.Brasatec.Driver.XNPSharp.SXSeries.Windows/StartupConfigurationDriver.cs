using System;
using System.Collections.Generic;
using Brimeto.Brasatec;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.Interfaces.StartupConfiguration;
using Brimeto.Brasatec.DriverCommon.Interfaces.StartupConfiguration;

namespace DeviceMessages
{
    
    /// <summary>
    /// This class implements the startup configuration interface.
    /// </summary>
    internal class StartupConfigurationDriver : Brimeto.Brasatec.DriverCommon.Interfaces.StartupConfiguration.BrasatecStartupConfigurationBase
    {
        
        /// <summary>
        /// The sensor this view works on.
        /// </summary>
        private readonly InstrumentSensor _sensor;
        
        /// <summary>
        /// Initializes a new instance of the <see cref="StartupConfigurationDriver"/> class.
        /// </summary>
        /// <param name="sensor">
        /// A reference to the sensor object that will be used for this view.
        /// </param>
        public StartupConfigurationDriver(InstrumentSensor sensor)
        {
            this._sensor = sensor;
        }
        
        /// <summary>
        /// Return the startup modes supported by this instrument.
        /// </summary>
        /// <returns>Sequence of supported startup modes.</returns>
        /// <remarks>
        /// Supported startup modes are
        /// <see cref="StartupMode.SerialCable"/> 
        /// and 
        /// <see cref="StartupMode.RoboticRadio"/>.
        /// </remarks>
        public override IEnumerable<StartupMode> ListSupportedStartupModes()
        {
            yield return StartupMode.SerialCable;
            yield return StartupMode.RoboticRadio;
        }
        
        /// <summary>
        /// Get the current startup mode.
        /// </summary>
        /// <returns>The current startup mode.</returns>
        /// <exception cref="SensorException">
        /// If unable to communicate with the sensor.
        /// </exception>
        public override StartupMode GetStartupMode()
        {
            _sensor.CommandBegin("GetStartupMode");
            try
            {
                // CommandBegin and CommandEnd bracket the instrument call; the finally block runs
                // CommandEnd on success and failure alike.
                return InternalStartModeToBrasatec(_sensor.XnpConnection.GetActiveRadio());
            }
            catch (System.Exception exception)
            {
                // Any failure, including an unmapped mode, is wrapped in a SensorException with
                // the original as the inner exception.
                _sensor.LogAndThrowException(Logger.GetMethodName("GetStartupMode"), new SensorException("Failed to get startup mode.", exception));
            }
            finally
            {
                _sensor.CommandEnd();
            }
            // This return is reached only if LogAndThrowException returns instead of throwing; it
            // then reports SerialCable.
            return StartupMode.SerialCable;
        }
        
        /// <summary>
        /// Set the startup mode.
        /// </summary>
        /// <param name="startupMode">The startup mode. The value must be one of the supported startup modes.</param>
        /// <exception cref="SensorException">
        /// If unable to communicate with the sensor.
        /// </exception>
        public override void SetStartupMode(StartupMode startupMode)
        {
            _sensor.CommandBegin("SetStartupMode");
            try
            {
                // The conversion runs inside the try, so an unsupported mode surfaces as a
                // SensorException rather than the raw ArgumentOutOfRangeException.
                _sensor.XnpConnection.SetActiveRadio(BrasatecStartModeToInternal(startupMode));
            }
            catch (System.Exception exception)
            {
                _sensor.LogAndThrowException(Logger.GetMethodName("SetStartupMode"), new SensorException("Failed to set startup mode.", exception));
            }
            finally
            {
                _sensor.CommandEnd();
            }
        }
        
        /// <summary>
        /// Convert an internal startup mode value to an BRASATEC value.
        /// </summary>
        /// <param name="startupMode">The internal startup mode value.</param>
        /// <returns>The corresponding BRASATEC startup mode value.</returns>
        private static StartupMode InternalStartModeToBrasatec(Brimeto.Core.Supervisor.LinkTypes startupMode)
        {
            // Only the radio link (Cirronet) maps to RoboticRadio; every other link type, including RS232, reads
            // as SerialCable.
            switch (startupMode)
            {
                case Brimeto.Core.Supervisor.LinkTypes.Cirronet:
                    return StartupMode.RoboticRadio;
                default:
                    return StartupMode.SerialCable;
            }
        }
        
        /// <summary>
        /// Convert an BRASATEC startup mode value to an internal value.
        /// </summary>
        /// <param name="startupMode">The BRASATEC startup mode value.</param>
        /// <returns>The corresponding internal startup mode value.</returns>
        private static Brimeto.Core.Supervisor.LinkTypes BrasatecStartModeToInternal(StartupMode startupMode)
        {
            if ((startupMode == StartupMode.SerialCable))
            {
                return Brimeto.Core.Supervisor.LinkTypes.LINK_RS232;
            }
            else
            {
                if ((startupMode == StartupMode.RoboticRadio))
                {
                    return Brimeto.Core.Supervisor.LinkTypes.Cirronet;
                }
            }
            // Any mode other than SerialCable or RoboticRadio has no internal equivalent.
            throw new System.ArgumentOutOfRangeException("startup mode.");
        }
    }
}
