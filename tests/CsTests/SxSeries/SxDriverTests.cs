using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using Brimeto.Brasatec;
using Brimeto.Brasatec.Connection;
using Brimeto.Brasatec.DriverManagement;
using Brimeto.Brasatec.Interfaces.TotalStation.Search;
using Brimeto.Core.XnpProtocol;
using LicenseCore;
using Xunit;

namespace CsTests.SxSeries
{
    public class SxDriverTests
    {
        // The driver DLL as GEO mobile (019 Funktionen_Brimeto_TPSDK) loads it: by file from
        // lib\brasatec\Drivers in the program folder (bin, four levels above tests/CsTests/bin/Debug),
        // then registered with the driver manager.
        private static Assembly LoadDriverAssembly()
        {
            string testFolder = Path.GetDirectoryName(typeof(SxDriverTests).Assembly.Location);
            string drivers = Path.Combine(testFolder, "..", "..", "..", "..", "bin", "lib", "brasatec", "Drivers");
            return Assembly.LoadFrom(Path.GetFullPath(Path.Combine(drivers, "Brimeto.Brasatec.Driver.XNPSharp.SXSeries.Windows.dll")));
        }

        // The driver with a licence object the test makes (its constructor is private, as the
        // driver manager creates it).
        private static IDriver CreateDriver()
        {
            Type driverType = LoadDriverAssembly().GetTypes().Single(t => t.GetCustomAttributes(typeof(SensorDriverAttribute), false).Any());
            return (IDriver)Activator.CreateInstance(driverType, BindingFlags.NonPublic | BindingFlags.Instance, null, new object[] { new TestLicense() }, null);
        }

        [Fact]
        public void TheProgramWithoutLicenceFileIsRefused()
        {
            var manager = new Brimeto.Brasatec.DriverManagement.DriverManager(new IsvDetails("IXRITRA NorbeTia", "YOUR-ISV-APP-ID"));
            IDriverInformation information = manager.RegisterDriverAssembly(LoadDriverAssembly()).First();
            Assert.Throws<LicenseException>(() => manager.CreateDriver(information));
        }

        // Behind the licence: no instrument answers on the XNP link, the connect fails with the
        // driver's error and the sensor stays disconnected.
        [Fact]
        public void ConnectWithoutInstrumentFails()
        {
            ISensor sensor = CreateDriver().CreateSensor();
            var settings = new ConnectionSettings(ConnectionType.TCP, new Brimeto.Brasatec.DriverCommon.Connection.ConnectionParameterIPSettings { Host = "127.0.0.1", Port = 50000 });
            Assert.ThrowsAny<BrasatecException>(() => sensor.Connect(settings));
            Assert.Equal(ConnectionState.Disconnected, sensor.ConnectionState);
        }

        // XNPCommon's DriverBase maps the device's request statuses to the SDK's exceptions.
        [Fact]
        public void StatusMapsToExceptions()
        {
            var driver = (Brimeto.Brasatec.Driver.XNPCommon.DriverBase)CreateDriver();
            Assert.IsType<SensorBusyException>(driver.MapToException(RequestStatus.Busy, null, null));
            Assert.IsType<Brimeto.Brasatec.OperationCanceledException>(driver.MapToException(RequestStatus.Aborted, null, null));
            var capability = driver.MapToException(RequestStatus.CapabilityError, new GenericError(3, "E3"), new List<string> { "A", "B" });
            Assert.Equal("Capability Error (E3) RootCauses: A, B", capability.Message);
            // A status the base does not know keeps the instrument's own text (the SX driver's
            // fallback).
            Assert.Equal("(X) ", driver.MapToException((RequestStatus)200, new GenericError(7, "X"), null).Message);
        }

        // The search adapter reports Active before it asks the instrument to search, so a state sync
        // that finds the instrument searching meanwhile leaves that search running. The sensor is
        // marked connected with no instrument on the link: the request fails and the state ends at
        // Established.
        [Fact]
        public void SearchIsActiveWhileTheInstrumentSearches()
        {
            ISensor sensor = CreateDriver().CreateSensor();
            typeof(Brimeto.Brasatec.DriverCommon.SensorBase).GetField("connectionState", BindingFlags.NonPublic | BindingFlags.Instance).SetValue(sensor, ConnectionState.Connected);
            Type adapterType = LoadDriverAssembly().GetType("DeviceMessages.BrasatecSearchAdapter", true);
            var search = (IBrasatecSearch)Activator.CreateInstance(adapterType, sensor);
            var states = new List<SearchState>();
            search.SearchStateChanged += (s, e) => states.Add(e.SearchState);
            Assert.ThrowsAny<Exception>(() => search.Search(search.CreateParameter(SearchParameterType.HorizontalAngle)));
            Assert.Equal(new List<SearchState> { SearchState.Active, SearchState.Established }, states);
        }

        private class TestLicense : IApplicationLicense
        {
            public string ApplicationId { get { return "test"; } }
            public string HostSerialNumber { get { return "0"; } }
            public bool IsSensorDriverAllowed(string sensorModel) { return true; }
            public bool IsGNSSAdvancedAllowed() { return false; }
            public bool IsTotalStationAdvancedAllowed() { return true; }
        }
    }
}
