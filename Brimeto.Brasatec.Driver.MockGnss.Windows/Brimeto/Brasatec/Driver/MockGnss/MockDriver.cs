using BuildInfo;

namespace Brimeto.Brasatec.Driver.MockGnss
{
	/// <summary>
	/// OS independent driver implementation for Mock GNSS driver
	/// </summary>
    [SensorDriver(typeof(MockDriverInformation))]
    public class MockDriver : MockBase.MockDriverBase
    {

		/// <summary>
		/// Initializes a new instance of the Driver.
		/// </summary>
		/// <param name="license">License object. </param>
		private MockDriver(IApplicationLicense license) : base(license)
        {
        }

        /// <summary>
        /// Creates driver information.
        /// </summary>
        /// <returns>Driver information instance.</returns>
        protected override IDriverInformation CreateDriverInformation()
        {
            // Each call returns a new information object; the identity values are constant, so
            // instances are interchangeable.
            return new MockDriverInformation();
        }


        /// <summary>
        /// Creates the sensor to communicate with the sensor.
        /// </summary>
        /// <returns>Sensor object.</returns>
        protected override ISensor CreateSensorInternal()
        {
            // Every sensor gets its own simulator, so sensors created from the same driver share
            // no simulated state.
            return new MockSensor(this, new MockSimulator());
        }
    }
}
