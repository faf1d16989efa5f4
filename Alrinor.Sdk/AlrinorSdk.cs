using System;
using System.Collections.Generic;
using System.IO;
using System.Threading.Tasks;
using Alrinor.Sdk.Common.Internal;
using Alrinor.Sdk.Common.Internal.Communication;
using Alrinor.Sdk.Common.Internal.Communication.Response;
using Alrinor.Sdk.Common.Internal.Device.Abstractions;
using Alrinor.Sdk.Common.Internal.Device.DeviceValidators;
using Alrinor.Sdk.Common.Internal.Services;
using Alrinor.Sdk.Common.Public;
using Alrinor.Sdk.Common.Public.Communication.Commands;
using Alrinor.Sdk.Communication.Communication.Bluetooth.Factories;
using Alrinor.Sdk.Communication.Discovery.Bluetooth;
using Alrinor.Sdk.Communication.Discovery.Wifi;
using Alrinor.Sdk.Configuration;
using Alrinor.Sdk.Core;
using Alrinor.Sdk.Core.Commands;
using Alrinor.Sdk.Core.Communication.Bluetooth;
using Alrinor.Sdk.Core.Communication.Wifi;
using Alrinor.Sdk.Core.Device;
using Alrinor.Sdk.Core.Device.Observers;
using Alrinor.Sdk.Core.Factories;
using Alrinor.Sdk.Core.Parsers;
using Alrinor.Sdk.Core.Parsers.Bluetooth;
using Alrinor.Sdk.Core.Parsers.Bluetooth.Yeti;
using Alrinor.Sdk.Core.Parsers.Wifi;
using Alrinor.Sdk.Core.Services.Implementation;
using NLog;
using NLog.Config;

namespace Alrinor.Sdk
{
    /// <summary>
    /// Entry point of the SDK: creates the device manager with everything it needs, and takes the
    /// caller's licence keys.
    /// </summary>
    public sealed class AlrinorSdk : IAsyncDisposable
    {
        private static readonly Logger Logger = LogManager.GetCurrentClassLogger();
        private readonly ILicenseService _licenseService;
        private readonly IDeviceManagerInternal _deviceManager;

        private AlrinorSdk(ILicenseService licenseService, IDeviceManagerInternal deviceManager)
        {
            _licenseService = licenseService;
            _deviceManager = deviceManager;
        }

        /// <summary>
        /// Gets the device manager that discovers the devices.
        /// </summary>
        public IDeviceManager DeviceManager => _deviceManager;

        /// <summary>
        /// Creates the SDK and starts watching the Bluetooth and WiFi interfaces.
        /// </summary>
        /// <param name="configuration">Settings; null or unset values take the defaults.</param>
        public static async Task<AlrinorSdk> Create(AlrinorSdkConfiguration configuration = null)
        {
            var config = CreateConfiguration(configuration);
            if (File.Exists(config.NLogConfigFilePath))
            {
                LogManager.Configuration = new XmlLoggingConfiguration(config.NLogConfigFilePath);
            }

            CommandsFileParser commandsFile = null;
            if (File.Exists(config.CommandsFilePath))
            {
                commandsFile = new CommandsFileParser(File.ReadAllText(config.CommandsFilePath));
            }
            else
            {
                Logger.Warn($"Commands file {config.CommandsFilePath} not found: the devices' command tables are empty");
            }
            var bluetoothCommands = commandsFile?.PrepareBluetooth<BluetoothCommands>() ?? new BluetoothCommands();
            var yetiCommands = commandsFile?.PrepareBluetooth<YetiCommands>() ?? new YetiCommands();
            var wifiCommands = commandsFile?.PrepareWiFi<WifiCommands>() ?? new WifiCommands();
            var otherCommands = commandsFile?.PrepareWiFi<OtherCommands>() ?? new OtherCommands();
            var bluetoothServices = commandsFile?.PrepareBluetoothServices()
                                    ?? new BluetoothServices(new IBluetoothService[0], new IBluetoothCharacteristic[0]);
            var errors = new ErrorMessageDictionary(commandsFile?.PrepareErrors() ?? new Dictionary<string, string>());

            var licenseService = new LicenseService();
            var filteringService = new AvailableDevicesFilteringService(licenseService, config);
            var responseService = CreateResponseService(errors);

            var bluetoothValidator = new BluetoothDeviceNameValidator(config);
            var wifiValidator = new HsWifiDeviceNameValidator(config);
            var bluetoothAvailability = new BluetoothAvailabilityService();
            var wifiAvailability = new WifiAvailabilityService();

            var messageQueueFactory = new IncomingMessageQueueFactory();
            var messageHandlerFactory = new MessageHandlerFactory();
            var bluetoothChannelFactory = new BluetoothDeviceChannelFactory(
                new BluetoothMessagesListenerFactory(messageQueueFactory),
                new BluetoothCommandExecutorFactory(),
                new BluetoothLEDeviceFactory(bluetoothServices),
                messageHandlerFactory,
                new BluetoothReconnectionStrategyFactory());
            var updateFilesService = new UpdateFilesService(new UrlComposer(licenseService), new FilesDirProvider());
            var bluetoothDeviceFactory = new BluetoothDeviceFactory(
                bluetoothCommands,
                new BluetoothPayloadService(),
                responseService,
                bluetoothChannelFactory,
                yetiCommands,
                new YetiPayloadService(otherCommands),
                new YetiUpdateServiceFactory(updateFilesService));

            var networkProvider = new NetworkProvider(wifiValidator, new UdpBroadcastHandler(new UdpClientFactory()));
            var tcpListenerFactory = new TcpListenerFactory(messageQueueFactory, new ExtractMessageService());
            var tcpClientFactory = new TcpClientFactory();
            var wifiCommandExecutorFactory = new WifiCommandExecutorFactory();
            var connectionWatcherFactory = new TcpConnectionWatcherFactory(networkProvider);
            var wifiPayloadService = new WifiPayloadService(otherCommands);
            var hotspotDeviceFactory = new HotspotDeviceFactory(
                wifiCommands,
                wifiPayloadService,
                new WifiDeviceChannelFactory(tcpListenerFactory, tcpClientFactory, wifiCommandExecutorFactory,
                    new HotspotConnectionVerifier(networkProvider), messageHandlerFactory, connectionWatcherFactory),
                responseService);
            var accessPointDeviceFactory = new AccessPointDeviceFactory(
                wifiCommands,
                wifiPayloadService,
                new WifiDeviceChannelFactory(tcpListenerFactory, tcpClientFactory, wifiCommandExecutorFactory,
                    new AccessPointConnectionVerifier(networkProvider), messageHandlerFactory, connectionWatcherFactory),
                responseService);
            var deviceFactory = new DeviceFactory(bluetoothDeviceFactory, hotspotDeviceFactory, accessPointDeviceFactory,
                wifiAvailability, bluetoothAvailability);

            var observers = new List<IDevicesObserver>
            {
                new BluetoothDevicesObserver(bluetoothValidator, new BluetoothProvider(),
                    new DeviceWatcherFactory(bluetoothValidator), bluetoothAvailability, deviceFactory, filteringService),
                new HotspotDevicesObserver(wifiValidator, networkProvider, wifiAvailability, deviceFactory, filteringService),
                new AccessPointDevicesObserver(wifiValidator, wifiAvailability, networkProvider, responseService,
                    deviceFactory, filteringService),
            };
            var deviceManager = new DeviceManager(observers, wifiAvailability, bluetoothAvailability);
            await deviceManager.Initialize();
            return new AlrinorSdk(licenseService, deviceManager);
        }

        /// <summary>
        /// Sets the licence keys; they decide which devices are offered and whether updates may be
        /// downloaded.
        /// </summary>
        public void SetLicenses(IEnumerable<string> keys)
        {
            _licenseService.SetLicenses(keys);
        }

        public Task DisposeAsync()
        {
            return _deviceManager.DisposeAsync();
        }

        /// <summary>
        /// The parsers of all devices' answers, in the order they are tried: errors first, the plain
        /// text answers last.
        /// </summary>
        internal static ResponseService CreateResponseService(IErrorMessageDictionary errors)
        {
            return new ResponseService(new IResponseParser[]
            {
                new ErrorBluetoothResponseParser(errors),
                new MeasurementBluetoothResponseParser(),
                new TemperatureBluetoothResponseParser(),
                new UpdateResponseParser(),
                new MeasurementYetiResponseParser(),
                new EventYetiResponseParser(),
                new P2PYetiResponseParser(),
                new QuaternionYetiResponseParser(),
                new TransmitYetiResponseParser(),
                new PlainResponseParser(),
                new ErrorWifiResponseParser(errors),
                new MeasurementWifiResponseParser(),
                new DeviceInfoResponseParser(),
                new BatteryStatusResponseParser(),
                new TemperatureWifiResponseParser(),
                new LevelingEventWifiResponseParser(),
                new PlainWifiResponseParser(),
            });
        }

        private static IConfigurationInternal CreateConfiguration(AlrinorSdkConfiguration configuration)
        {
            var sdkDirectory = Path.GetDirectoryName(typeof(AlrinorSdk).Assembly.Location) ?? string.Empty;
            return new ConfigurationInternal
            {
                CommandsFilePath = configuration?.CommandsFilePath ?? Path.Combine(sdkDirectory, AlrinorSdkConstants.DefaultCommandsFileName),
                NLogConfigFilePath = configuration?.NLogConfigFilePath ?? Path.Combine(sdkDirectory, AlrinorSdkConstants.DefaultNLogConfigFileName),
                YetiPatterns = configuration?.YetiPatterns ?? new[] { AlrinorSdkConstants.DefaultYetiPattern, AlrinorSdkConstants.DefaultCyclopsPattern },
                DistoPatterns = configuration?.DistoPatterns ?? new[] { AlrinorSdkConstants.DefaultDistoPattern },
                OtherDevicesPatterns = configuration?.OtherDevicesPatterns ?? new[] { AlrinorSdkConstants.DefaultEltezaPattern },
            };
        }
    }
}
