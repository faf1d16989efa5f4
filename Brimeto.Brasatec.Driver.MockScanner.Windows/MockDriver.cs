/*
 * Supplies the driver's identity and sensor. CreateDriverInformation returns a new
 * MockDriverInformation, and CreateSensorInternal pairs this driver with a new MockSimulator
 * inside a MockSensor.
 */
namespace App.Scanning
{
    using Brimeto.Brasatec;
    using Brimeto.Brasatec.Driver.MockBase;

    [SensorDriver(typeof(MockDriverInformation))]
    internal class MockDriver : MockDriverBase
    {
        /// <summary>
        /// The constructor is private, so no other class can call it directly. The license goes
        /// straight to the base class.
        /// </summary>
        private MockDriver(IApplicationLicense license)
            : base(license)
        {
        }

        protected override IDriverInformation CreateDriverInformation()
        {
            return new MockDriverInformation();
        }

        protected override ISensor CreateSensorInternal()
        {
            // Each call builds its own simulator, so two sensors from this driver never share one
            // simulator instance.
            return new MockSensor(this, new MockSimulator());
        }
    }
}
