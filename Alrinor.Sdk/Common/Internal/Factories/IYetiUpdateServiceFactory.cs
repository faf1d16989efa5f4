/*
 * Declares a factory that creates a Yeti update service bound to one internal Yeti device.
 */
namespace Alrinor.Sdk.Common.Internal.Factories
{
    using Device.Abstractions;
    using Services;
#pragma warning disable 1591

    internal interface IYetiUpdateServiceFactory
    {
        IYetiUpdateService Create(IYetiDeviceInternal yetiDeviceInternal);
    }
}
