using System;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Threading;
using Brimeto.Brasatec.Driver.MockBase;
using Brimeto.Brasatec.Driver.MockGnss;
using Brimeto.Brasatec.Interfaces.Gnss;
using Brimeto.Brasatec.Interfaces.Gnss.Positioning;
using Brimeto.Brasatec.Interfaces.Gnss.Satellites;
using Xunit;

namespace CsTests.MockDrivers
{
    public class MockGnssTests
    {
        [Fact]
        public void StreamsPositionsAroundTheInstalledInitialPosition()
        {
            using (var sensor = MockTotalStationTests.ConnectMockSensor("Brimeto.Brasatec.Driver.MockGnss.Windows.dll"))
            {
                // "initpos:lat,lon,height;" moves the simulated receiver; positions then vary by
                // at most 0.00034 rad and 1 m around it.
                sensor.GetInterface<IBrasatecOptionCode>().InstallOptionCode("initpos:0.8,0.15,400;");

                var positioning = sensor.GetInterface<IBrasatecPositioning>();
                Coordinates received = null;
                var arrived = new ManualResetEvent(false);
                positioning.NewPositioningObservations += (s, e) =>
                {
                    var observations = e.GetObservations();
                    if (observations.HasObservation<ICoordinateObservation>(ObservationType.Coordinate))
                    {
                        received = observations.GetObservation<ICoordinateObservation>(ObservationType.Coordinate).Coordinates;
                        arrived.Set();
                    }
                };
                positioning.StartPositioning(new PositioningSettings());

                Assert.True(arrived.WaitOne(3000), "no position streamed");
                Assert.InRange(received.Latitude, 0.8 - 0.00034, 0.8 + 0.00034);
                Assert.InRange(received.Longitude, 0.15 - 0.00034, 0.15 + 0.00034);
                Assert.InRange(received.Height, 399, 401);
                positioning.StopPositioning();
            }
        }

        [Fact]
        public void SatelliteMaskTurnsBeiDouTrackingOff()
        {
            using (var sensor = MockTotalStationTests.ConnectMockSensor("Brimeto.Brasatec.Driver.MockGnss.Windows.dll"))
            {
                var satellites = sensor.GetInterface<IBrasatecSatellites>();
                var beiDou = (ISatelliteMaskParameterTrackBeiDou)satellites.CreateSatelliteMaskParameter(SatelliteMaskParameterType.TrackBeiDou);
                beiDou.TrackBeiDou = false;
                satellites.SetSatelliteMask(new SatelliteMask(new ISatelliteMaskParameter[] { beiDou }));

                Assert.False(satellites.GetSatelliteMask().Parameters.OfType<ISatelliteMaskParameterTrackBeiDou>().Single().TrackBeiDou);
            }
        }

        // A satellite variation step that removes a satellite while only one is left keeps that
        // satellite instead of throwing on the simulator's timer thread.
        [Fact]
        public void VaryingTheLastSatelliteKeepsIt()
        {
            using (var simulator = new MockSimulator())
            {
                var flags = BindingFlags.NonPublic | BindingFlags.Instance;
                typeof(MockSimulatorBase).GetField("rnd", flags).SetValue(simulator, new FixedRandom(0.9));
                var satellites = (List<Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Satellites.Satellite>)typeof(MockSimulator).GetField("_fakeSatellites", flags).GetValue(simulator);
                satellites.RemoveRange(1, satellites.Count - 1);

                typeof(MockSimulator).GetMethod("VaryFakeSatellites", flags).Invoke(simulator, null);

                Assert.Single(satellites);
            }
        }

        private class FixedRandom : Random
        {
            private readonly double _value;

            public FixedRandom(double value) { _value = value; }

            public override double NextDouble() { return _value; }
        }
    }
}
