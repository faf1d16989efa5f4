namespace Brimeto.Brasatec.Driver.MockTotalStation.Features
{
    /// <summary>
    /// Define the functions to obtain/configure the offset of horizontal angle.
    /// </summary>
    public class BrasatecHorizontalAngleAdjustment : DriverCommon.Interfaces.TotalStation.BrasatecHorizontalAngleAdjustmentBase
    {
        private readonly MockSensor _mockSensor;
        /// <summary>
        /// The feature instance is created by Mock sensor.
        /// </summary>
        /// <param name="sensor">The parent Mock sensor.</param>
        public BrasatecHorizontalAngleAdjustment(MockSensor sensor)
        {
            _mockSensor = sensor;
        }


        /// <summary>
        /// Sets the horizontal angle offset.
        /// </summary>
        public override void SetHorizontalAngleOffset(double horizontalAngleOffset)
        {

            // Raises any configured sensor error before the offset reaches the simulator, so a
            // failing set leaves the simulator's stored offset as it was.
            _mockSensor.ThrowSensorErrors();
            _mockSensor.Simulator.SetHorizontalAngleAdjustment(horizontalAngleOffset);
        }

        /// <summary>
        /// Gets the horizontal angle offset.
        /// </summary>
        public override double GetHorizontalAngleOffset()
        {
            // Unlike the setter, this read does not raise sensor errors; it returns whatever the
            // simulator holds, even while the mock is configured to fail.
            return _mockSensor.Simulator.GetHorizontalAngleAdjustment();
        }

    }
}
