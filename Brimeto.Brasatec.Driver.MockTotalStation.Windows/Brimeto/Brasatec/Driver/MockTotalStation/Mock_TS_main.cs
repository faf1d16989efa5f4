/*
 * Defines a simulated sensor driver, which the SensorDriver attribute links to DriverInformation.
 * The driver passes its license to the base class and overrides two factory methods: one returns
 * the driver metadata, and the other builds a sensor paired with a new MockSimulator. The sensor
 * keeps that simulator in a property and uses an iterator to supply its feature interfaces, each
 * constructed with the sensor itself.
 */
using System.Collections.Generic;
using CalibrationHosting;

namespace Brimeto.Brasatec.Driver.MockTotalStation
{
    using Driver.MockBase;
    using Driver.MockBase.Features;
    using Driver.MockTotalStation.Features;

    [SensorDriver(typeof(DriverInformation))]
    public class MockDriver : MockDriverBase
    {
        /// <summary>
        /// Private, so no code outside this class can create it with new; the license goes
        /// unchanged to the base constructor.
        /// </summary>
        private MockDriver(IApplicationLicense license)
            : base(license)
        {
        }

        protected override IDriverInformation CreateDriverInformation()
        {
            return new DriverInformation();
        }

        protected override ISensor CreateSensorInternal()
        {
            // Each call builds a fresh simulator, so sensors from separate calls do not share
            // simulator state.
            return new MockSensor(this, new MockSimulator());
        }
    }

    public class MockSensor : MockSensorBase
    {
        internal MockSensor(MockDriverBase driver, MockSimulator simulator)
            : base(driver, simulator)
        {
            // The same simulator given to the base is also kept here under its concrete type.
            Simulator = simulator;
        }

        protected override IEnumerable<IBrasatecInterface> CreateInterfaces()
        {
            // As an iterator, these objects are built lazily, in this order, while the sequence is
            // enumerated; enumerating it twice builds a second set.
            yield return new BrasatecSensorProperties(this);
            yield return new BrasatecTemperature(this);
            yield return new BrasatecPressure(this);
            yield return new BrasatecPpmCorrectionParameter(this);
            yield return new BrasatecPower(this);
            yield return new BrasatecStatusLight(this);
            yield return new SensorTargetProvider(this);
            yield return new MockMeasurement(this);
            yield return new MockIdleAngles(this);
            yield return new BrasatecServo(this);
            yield return new ServoFocusControl(this);
            yield return new MockBrasatecFace(this);
            yield return new BrasatecJoystick(this);
            yield return new MockTrackLight(this);
            yield return new ReticleBrightnessControl(this);
            yield return new BrasatecTiltCompensator(this);
            yield return new TargetSearch(this);
            yield return new MockTrackingObservations(this);
            yield return new BrasatecTilt(this);
            yield return new AutolockCalibrationHost(this);
            yield return new BrasatecHorizontalAngleAdjustment(this);
        }

        public MockSimulator Simulator
        {
            get;
            private set;
        }
    }
}
