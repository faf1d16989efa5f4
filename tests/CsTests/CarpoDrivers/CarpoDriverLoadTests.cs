using System;
using System.IO;
using System.Linq;
using System.Reflection;
using Brimeto.Brasatec;
using Brimeto.Brasatec.Connection;
using Brimeto.Brasatec.DriverCommon.Connection;
using Brimeto.Brasatec.DriverManagement;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using LicenseCore;
using Xunit;

namespace CsTests.CarpoDrivers
{
    /// <summary>
    /// The Carpo-based proxy drivers as GEO mobile loads them (019 Funktionen_Brimeto_TPSDK.LoadDriver):
    /// the driver DLL is loaded from disk, registered with the DriverManager of the program's ISV id,
    /// and the driver is created.
    /// </summary>
    public partial class CarpoDriverLoadTests
    {
        /// <summary>
        /// The program's folder (the repository's bin): the drivers sit in lib\brasatec\Drivers
        /// below it and their libraries beside the program, where the program finds them.
        /// </summary>
        private static readonly string ProgramDirectory = FindProgramDirectory();

        private static string FindProgramDirectory()
        {
            for (var dir = new DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory); dir != null; dir = dir.Parent)
            {
                string candidate = Path.Combine(dir.FullName, "bin");
                if (Directory.Exists(Path.Combine(candidate, "lib", "brasatec", "Drivers")))
                    return candidate;
            }
            throw new DirectoryNotFoundException("bin/lib/brasatec/Drivers");
        }

        static CarpoDriverLoadTests()
        {
            AppDomain.CurrentDomain.AssemblyResolve += (sender, args) =>
            {
                string path = Path.Combine(ProgramDirectory, new AssemblyName(args.Name).Name + ".dll");
                return File.Exists(path) ? Assembly.LoadFrom(path) : null;
            };
        }

        private static IDriverInformation Register(Brimeto.Brasatec.DriverManagement.DriverManager manager, string dll)
        {
            Assembly driverAssembly = Assembly.LoadFrom(Path.Combine(ProgramDirectory, "lib", "brasatec", "Drivers", dll));
            return manager.RegisterDriverAssembly(driverAssembly).First();
        }

        [Fact]
        public void Focus30_WithTheProgramsIsvIdAndNoLicenceFile_EndsInTheLicenceRefusal()
        {
            var manager = new Brimeto.Brasatec.DriverManagement.DriverManager(new IsvDetails("IXRITRA NorbeTia", "YOUR-ISV-APP-ID"));
            IDriverInformation information = Register(manager, "Brimeto.Brasatec.Driver.CarpoBased.Driver.Focus30.Windows.dll");

            Assert.Equal("SpectraPrecisionFOCUS30", information.LicenseName);
            Assert.Throws<LicenseException>(() => manager.CreateDriver(information));
        }
    
        /// <summary>A licence the test makes: it allows every sensor driver.</summary>
        private class TestLicense : IApplicationLicense
        {
            public string ApplicationId { get { return "YOUR-ISV-APP-ID"; } }
            public string HostSerialNumber { get { return "TEST-HOST"; } }
            public bool IsSensorDriverAllowed(string sensorModel) { return true; }
            public bool IsGNSSAdvancedAllowed() { return true; }
            public bool IsTotalStationAdvancedAllowed() { return true; }
        }

        /// <summary>
        /// The Focus30 driver created behind a licence the test makes (the driver's own
        /// constructor, as the DriverManager calls it once a licence is found).
        /// </summary>
        private static IDriver CreateLicensedFocus30Driver()
        {
            Type driverType = Assembly.LoadFrom(Path.Combine(ProgramDirectory, "lib", "brasatec", "Drivers", "Brimeto.Brasatec.Driver.CarpoBased.Driver.Focus30.Windows.dll"))
                .GetTypes().Single(t => typeof(IDriver).IsAssignableFrom(t) && !t.IsAbstract);
            var constructor = driverType.GetConstructor(BindingFlags.Instance | BindingFlags.NonPublic, null, new[] { typeof(IApplicationLicense) }, null);

            return (IDriver)constructor.Invoke(new object[] { new TestLicense() });
        }

        private static ISensor CreateLicensedFocus30Sensor()
        {
            return CreateLicensedFocus30Driver().CreateSensor();
        }

        /// <summary>
        /// GEO mobile asks the sensor for its connection types before it connects and removes the
        /// sensor when it closes the link (019 Funktionen_Brimeto_TPSDK); the driver's code names
        /// no connection type.
        /// </summary>
        [Fact]
        public void Focus30_BehindALicence_ListsItsConnectionTypesAndItsSensorIsRemoved()
        {
            IDriver driver = CreateLicensedFocus30Driver();
            ISensor sensor = driver.CreateSensor();

            Assert.Empty(sensor.ListSupportedConnectionTypes());
            driver.RemoveSensor(sensor);
            driver.Dispose();
        }

        [Fact]
        public void Focus30_BehindALicence_LoadsButItsSensorCannotConnectWithoutInstrument()
        {
            ISensor sensor = CreateLicensedFocus30Sensor();

            Assert.Throws<ConnectionException>(() => sensor.Connect(new ConnectionSettings(ConnectionType.Bluetooth)));
            Assert.Equal(ConnectionState.Disconnected, sensor.ConnectionState);
        }

        [Fact]
        public void Focus30_SerialConnectionParameter_IsTheSerialAdapterAndWritesThePortToTheDriver()
        {
            ISensor sensor = CreateLicensedFocus30Sensor();

            var parameter = (ConnectionParameterSerialSettings)sensor.CreateConnectionParameter(ConnectionParameterType.SerialSettings);
            parameter.Port = 3;

            var proxy = ((IProxyObjectHolder<IConnectionParameterProxy>)parameter).ProxyObject;
            Assert.Equal(3, IConnectionParameterProxy.getSerialSettings(proxy).getPort());
        }
    }
}
