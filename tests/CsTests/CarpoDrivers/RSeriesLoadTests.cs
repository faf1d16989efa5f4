using System;
using System.IO;
using System.Linq;
using System.Reflection;
using Brimeto.Brasatec;
using Brimeto.Brasatec.Connection;
using Brimeto.Brasatec.DriverManagement;
using LicenseCore;
using Xunit;

namespace CsTests.CarpoDrivers
{
    /// <summary>
    /// The R-series GNSS proxy driver (028) as GEO mobile's GNSS_Brimeto_* classes load it.
    /// </summary>
    public partial class CarpoDriverLoadTests
    {
        [Fact]
        public void RSeries_WithTheProgramsIsvIdAndNoLicenceFile_EndsInTheLicenceRefusal()
        {
            var manager = new Brimeto.Brasatec.DriverManagement.DriverManager(new IsvDetails("IXRITRA NorbeTia", "YOUR-ISV-APP-ID"));
            IDriverInformation information = Register(manager, "Brimeto.Brasatec.Driver.CarpoBased.Driver.RSeries.Windows.dll");

            Assert.Equal("BrimetoRSeries", information.LicenseName);
            Assert.Throws<LicenseException>(() => manager.CreateDriver(information));
        }
    }
}
