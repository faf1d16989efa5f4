/*
 * Builds the list of interfaces that a sensor exposes. Four are always present, and a PointScanner
 * is added only when the driver's license allows the advanced total-station feature.
 */
namespace App.Scanning
{
    using System.Collections.Generic;
    using Brimeto.Brasatec;
    using Brimeto.Brasatec.DriverCommon;
    using Brimeto.Brasatec.Driver.MockBase;
    using Brimeto.Brasatec.Driver.MockBase.Features;

    internal class MockSensor : MockSensorBase
    {
        internal MockSensor(MockDriverBase driver, MockSimulatorBase simulator) : base(driver, simulator)
        {
        }

        /// <summary>
        /// This is an iterator, so the interfaces are created and the license is checked each time
        /// the sequence is enumerated, not when the sensor is constructed.
        /// </summary>
        protected override IEnumerable<IBrasatecInterface> CreateInterfaces()
        {
            yield return new BrasatecSensorProperties(this);
            yield return new BrasatecPower(this);
            yield return new BrasatecJoystick(this);
            yield return new BrasatecTilt(this);

            // A null license short-circuits the test, so IsTotalStationAdvancedAllowed is never
            // called on null, and no PointScanner is yielded.
            if (((DriverBase)this.Driver).License != null && ((DriverBase)this.Driver).License.IsTotalStationAdvancedAllowed())
            {
                yield return new PointScanner(this);
            }
        }
    }
}
