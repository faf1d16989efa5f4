/*
 * Sets and reads the horizontal angle offset on the instrument. Writes happen inside a
 * CommandBegin/CommandEnd bracket, while reads need only a connection check.
 */
namespace DeviceMessages
{
 
    using Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation;

    internal class HorizontalAngleAdapter : BrasatecHorizontalAngleAdjustmentBase
    {
        private readonly InstrumentSensor sensor;

        public HorizontalAngleAdapter(InstrumentSensor sensor)
        {
            this.sensor = sensor;
        }

        public override void SetHorizontalAngleOffset(double horizontalAngleOffset)
        {
            this.sensor.CommandBegin("SetHorizontalAngle");
            try
            {
                this.sensor.Instrument.SetHorizontalAngleOffset(horizontalAngleOffset);
            }
            finally
            {
                // Closing in finally keeps the command bracket balanced if setting the offset
                // throws.
                this.sensor.CommandEnd();
            }
        }

        public override double GetHorizontalAngleOffset()
        {
            this.sensor.CheckConnected();
            return this.sensor.Instrument.GetHorizontalAngleOffset();
        }
    }
}
