namespace Alrinor.Sdk.Common.Internal
{
    using System.Threading.Tasks;
    using Public;

    /// <summary>
    /// The device manager as the SDK sets it up.
    /// </summary>
    internal interface IDeviceManagerInternal : IDeviceManager
    {
        Task Initialize();
    }
}
