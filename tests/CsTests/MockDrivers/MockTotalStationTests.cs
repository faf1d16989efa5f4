using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using Brimeto.Brasatec;
using Brimeto.Brasatec.Connection;
using Brimeto.Brasatec.DriverCommon.Interfaces.ServiceInfo;
using Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.ServiceInfo;
using Brimeto.Brasatec.DriverManagement;
using Brimeto.Brasatec.Interfaces.ServiceInfo;
using Brimeto.Brasatec.Interfaces.Servo;
using Brimeto.Brasatec.Interfaces.TotalStation;
using Brimeto.Brasatec.Interfaces.TotalStation.Observations;
using Brimeto.Brasatec.Interfaces.TotalStation.Search;
using Brimeto.Brasatec.Interfaces.TotalStation.ServiceInfo;
using Brimeto.Brasatec.Interfaces.TotalStation.Targets;
using Xunit;

namespace CsTests.MockDrivers
{
    public class MockTotalStationTests
    {
        private const double Degree = Math.PI / 180;

        /// <summary>Loads, registers and connects the mock total station as 019's Funktionen_Brimeto_TPSDK does.</summary>
        internal static ISensor ConnectMockSensor(string driverDll)
        {
            var manager = new Brimeto.Brasatec.DriverManagement.DriverManager(new IsvDetails("IXRITRA NorbeTia", "YOUR-ISV-APP-ID"));
            var driverAssembly = Assembly.LoadFrom(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, driverDll));
            var driver = manager.CreateDriver(manager.RegisterDriverAssembly(driverAssembly).First());
            var sensor = driver.CreateSensor();
            sensor.Connect(new ConnectionSettings(ConnectionType.Mock));
            return sensor;
        }

        [Fact]
        public void MeasuresAngleAndDistanceAndTurnsToAnAngle()
        {
            using (var sensor = ConnectMockSensor("Brimeto.Brasatec.Driver.MockTotalStation.Windows.dll"))
            {
                Assert.Equal(ConnectionState.Connected, sensor.ConnectionState);
                var measurement = sensor.GetInterface<IBrasatecMeasurement>();

                // The program asks for AngleAndDistance; the simulator starts within ±2.5° of
                // Hz 0 and V 90° and keeps its distance between 7.5 and 12.5 m.
                var settings = new MeasurementSettings(MeasurementType.AngleAndDistance);
                var result = measurement.EndMeasure(measurement.BeginMeasure(settings, null, null));
                var angles = result.GetObservation<IAngleObservation>().Angles;
                Assert.InRange(angles.HorizontalAngle, -2.51 * Degree, 2.51 * Degree);
                Assert.InRange(angles.VerticalAngle, 87.49 * Degree, 92.51 * Degree);
                Assert.InRange(result.GetObservation<IDistanceObservation>().SlopeDistance, 7.4995, 12.5005);

                // Turn to Hz 30°, V 80° and read the angles back.
                var servo = sensor.GetInterface<IBrasatecServo>();
                var parameter = (ITurnToParameterAngle)servo.CreateTurnToParameter(TurnToParameterType.Angle);
                parameter.Angles = new SphericalAngles(30 * Degree, 80 * Degree);
                servo.TurnTo(parameter);
                var after = measurement.Measure(new MeasurementSettings(MeasurementType.AngleOnly)).GetObservation<IAngleObservation>().Angles;
                Assert.Equal(30 * Degree, after.HorizontalAngle, 3);
                Assert.Equal(80 * Degree, after.VerticalAngle, 3);
            }
        }

        [Fact]
        public void SearchesForAnAdvancedPrismOutsideStandardMode()
        {
            using (var sensor = ConnectMockSensor("Brimeto.Brasatec.Driver.MockTotalStation.Windows.dll"))
            {
                var targets = sensor.GetInterface<IBrasatecTargets>();
                var prism = (IPrismAdvancedTarget)targets.CreateTarget(TargetType.PrismAdvanced);
                prism.WorkingMode = WorkingMode.Tracking;
                targets.SetTarget(prism);
                var search = sensor.GetInterface<IBrasatecSearch>();
                search.Search(search.CreateParameter(SearchParameterType.HorizontalAngle));

                prism.WorkingMode = WorkingMode.SingleShot;
                search.Search(search.CreateParameter(SearchParameterType.RelativeAngles));
                Assert.Equal(SearchState.Complete, search.SearchState);
            }
        }

        /// <summary>The laser infos a total station reports, as the proxy's TotalStationServiceInfo lists them.</summary>
        private class LaserServiceInfo : BrasatecServiceInfoBase
        {
            protected override IEnumerable<IServiceInfo> ServiceInfos
            {
                get
                {
                    yield return new LaserNeedsServiceInfo(false);
                    yield return new LaserLowPowerRuntimeInfo(TimeSpan.FromHours(1));
                    yield return new LaserHighPowerRuntimeInfo(TimeSpan.FromHours(2));
                }
            }
        }

        [Fact]
        public void LaserServiceInfosAreFoundByTheirType()
        {
            var serviceInfo = new LaserServiceInfo();

            Assert.Equal(TimeSpan.FromHours(2), serviceInfo.GetInfo(ServiceInfoTypeTotalStation.LaserHighPowerRuntime).Value);
            Assert.Equal(TimeSpan.FromHours(1), serviceInfo.GetInfo(ServiceInfoTypeTotalStation.LaserLowPowerRuntime).Value);
            Assert.False(serviceInfo.GetInfo(ServiceInfoTypeTotalStation.LaserNeedsService).Value);
        }
    }
}
