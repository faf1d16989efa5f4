using System;
using System.Linq;
using Brimeto.Brasatec;
using Brimeto.Brasatec.DriverManagement;
using LicenseCore;
using Xunit;

namespace CsTests.DriverManager
{
    public class LicenceCheckTests
    {
        /// <summary>Driver information of a driver whose licence name LicenseDirector lists as needing a check.</summary>
        private class CheckedDriverInformation : IDriverInformation
        {
            public Guid UniqueId { get { return new Guid("5b0e2f8a-3c1d-4e52-9a7b-0d6c1f2e3a41"); } }
            public string DisplayName { get { return "Checked driver"; } }
            public string Version { get { return "1.0"; } }
            public string Copyright { get { return string.Empty; } }
            public string LicenseName { get { return "BrimetoSSeries"; } }
        }

        [SensorDriver(typeof(CheckedDriverInformation))]
        private class CheckedDriver : IDriver
        {
            private CheckedDriver(IApplicationLicense license)
            {
                License = license;
            }

            public IApplicationLicense License { get; private set; }
            public string LicenseName { get { return Information.LicenseName; } }
            public IDriverInformation Information { get { return new CheckedDriverInformation(); } }
            public ISensor CreateSensor() { throw new NotSupportedException(); }
            public void RemoveSensor(ISensor sensor) { }
            public void Dispose() { }
        }

        [Fact]
        public void ADriverNeedingALicenceFailsForTheProgramWithoutLicenceFile()
        {
            // The program's ISV id is not on the allow-list, so the driver needs the licence file,
            // and there is none here.
            var manager = new Brimeto.Brasatec.DriverManagement.DriverManager(new IsvDetails("IXRITRA NorbeTia", "YOUR-ISV-APP-ID"));
            var information = manager.RegisterDriverAssembly(typeof(CheckedDriver).Assembly)
                .Single(i => i.UniqueId == new CheckedDriverInformation().UniqueId);

            Assert.Throws<LicenseException>(() => manager.CreateDriver(information));
        }
    }
}
