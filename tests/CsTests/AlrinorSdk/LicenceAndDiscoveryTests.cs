using System.Linq;
using System.Threading.Tasks;
using Alrinor.Sdk.Common.Internal;
using Alrinor.Sdk.Common.Internal.Update;
using Alrinor.Sdk.Common.Public.Update.Enums;
using Alrinor.Sdk.Core.Communication.DeviceInfo;
using Alrinor.Sdk.Core.Services.Implementation;
using Xunit;

namespace CsTests.AlrinorSdk
{
    public class LicenceAndDiscoveryTests
    {
        [Fact]
        public async Task PlaceholderKeyOffersNoDeviceAndNoUpdate()
        {
            var licences = new LicenseService();
            licences.SetLicenses(new[] { "YOUR_ALRINOR_SDK_LICENSE_KEY" });
            var configuration = new ConfigurationInternal
            {
                DistoPatterns = new[] { ".*DISTO.*" },
                YetiPatterns = new[] { ".*X3.*" },
                OtherDevicesPatterns = new[] { ".*PD-I .*" },
            };
            var filter = new AvailableDevicesFilteringService(licences, configuration);

            Assert.False(filter.IsDeviceAllowed(new BluetoothDeviceInfo(null, "id1", "DISTO D810 1234567")));
            Assert.False(filter.IsDeviceAllowed(new BluetoothDeviceInfo(null, "id2", "PD-I 12345678")));

            // Without an update licence no download address is composed and the download is refused.
            var updates = new UpdateFilesService(new UrlComposer(licences), new FilesDirProvider());
            var version = new YetiVersionInfo("brand", "X3", new YetiVersion("1000", "1.0"), new YetiVersion("2000", "1.0"));
            var result = await updates.DownloadFirmwarePackage(version, VersionType.Next);
            Assert.False(result.Successful);
            Assert.Equal(UpdateFailReason.InvalidOrMissingUpdateLicense, result.FailReason);
        }

        [Fact]
        public async Task DiscoveryWithoutRadiosFindsNoDevice()
        {
            var sdk = await global::Alrinor.Sdk.AlrinorSdk.Create();
            sdk.SetLicenses(new[] { "YOUR_ALRINOR_SDK_LICENSE_KEY" });

            sdk.DeviceManager.StartScanning();
            await Task.Delay(700);
            var devices = sdk.DeviceManager.AvailableDevices.ToList();
            sdk.DeviceManager.StopScanning();
            await sdk.DisposeAsync();

            Assert.False(sdk.DeviceManager.IsBluetoothAvailable);
            Assert.False(sdk.DeviceManager.IsWifiAvailable);
            Assert.Empty(devices);
        }
    }
}
