/*
 * Wraps the instrument's compensator switch, bracketing each device call with CommandBegin and
 * CommandEnd on the shared sensor so that CommandEnd runs even when the call throws.
 */
using Brimeto.Brasatec.DriverCommon.Interfaces.Tilt;

namespace DeviceMessages
{
    internal class TiltCompensator : BrasatecTiltCompensatorBase
    {
        private readonly InstrumentSensor sensor;

        public TiltCompensator(InstrumentSensor sensor)
        {
            this.sensor = sensor;
        }

        /// <summary>
        /// Nothing is cached, so every read of this property queries the instrument through
        /// IsCameraReady.
        /// </summary>
        public override bool IsCompensatorEnabled => this.GetCompensator();

        public override void EnableCompensator() => this.SetCompensator(true);

        public override void DisableCompensator() => this.SetCompensator(false);

        private bool GetCompensator()
        {
            this.sensor.CommandBegin("GetCompensator");
            try
            {
                return this.sensor.Instrument.IsCameraReady();
            }
            finally
            {
                this.sensor.CommandEnd();
            }
        }

        /// <summary>
        /// Enable and disable share this path and differ only in the flag passed to SetStatusMode.
        /// </summary>
        private void SetCompensator(bool setOn)
        {
            this.sensor.CommandBegin("SetCompensator");
            try
            {
                this.sensor.Instrument.SetStatusMode(setOn);
            }
            finally
            {
                this.sensor.CommandEnd();
            }
        }
    }
}
