/*
 * Creates a Yeti update service for one device. It pairs the device with the shared update-files
 * service and the device's available Yeti commands.
 */
using Alrinor.Sdk.Common.Internal.Device.Abstractions;
using Alrinor.Sdk.Common.Internal.Factories;
using Alrinor.Sdk.Common.Internal.Services;
using Alrinor.Sdk.Common.Public.Communication.Commands;
using Alrinor.Sdk.Core.Device;
using Alrinor.Sdk.Core.Services.Implementation;

namespace Alrinor.Sdk.Core.Factories
{
    internal class YetiUpdateServiceFactory : IYetiUpdateServiceFactory
    {
        private readonly IUpdateFilesService _updateFilesService;

        public YetiUpdateServiceFactory(IUpdateFilesService updateFilesService)
        {
            _updateFilesService = updateFilesService;
        }

        public IYetiUpdateService Create(IYetiDeviceInternal yetiDeviceInternal)
        {
            // The device must derive from DeviceBase<IYetiCommands>, or this cast throws
            // InvalidCastException.
            var commands = ((DeviceBase<IYetiCommands>)yetiDeviceInternal).AvailableCommands;
            var updateService = new YetiUpdateService(_updateFilesService, yetiDeviceInternal, commands);
            return updateService;
        }
    }
}
