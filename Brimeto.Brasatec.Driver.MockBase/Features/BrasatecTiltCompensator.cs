using Brimeto.Brasatec.DriverCommon.Interfaces.Tilt;

namespace Brimeto.Brasatec.Driver.MockBase.Features
{
    /// <summary>
    /// The BrasatecTiltCompensator Class manages the tilt compensator.
    /// </summary>
    public class BrasatecTiltCompensator : BrasatecTiltCompensatorBase
    {
        private readonly MockSensorBase sensor;
        
        private bool enabled;

        /// <summary>
        /// Constructor for the BrasatecTiltCompensator Class.
        /// </summary>
        /// <param name="sensor"> the sensor</param>
        public BrasatecTiltCompensator(MockSensorBase sensor)
        {
            this.sensor = sensor;
            // A new compensator always starts disabled until EnableCompensator succeeds.
            enabled = false;
        }

        /// <summary>
        /// Get whether the compensator is enabled or not
        /// </summary>
        /// <returns>
        /// true if the compensator is enabled; otherwise false
        /// </returns>
        public override bool IsCompensatorEnabled
        {
            get
            {
                // Pending sensor errors are thrown before the state is read, so a faulted sensor
                // never reports a stale value.
                sensor.ThrowSensorErrors();
                return enabled;
            }
        }

        /// <summary>
        /// Enable the compensator
        /// </summary>
        public override void EnableCompensator()
        {
            // Errors are checked first; if the sensor throws, enabled stays unchanged.
            sensor.ThrowSensorErrors();
            enabled = true;
        }

        /// <summary>
        /// Disable the compensator
        /// </summary>
        public override void DisableCompensator()
        {
            // Same order as enabling: a throwing sensor leaves the compensator in its previous
            // state.
            sensor.ThrowSensorErrors();
            enabled = false;
        }
    }
}
