namespace Alrinor.Sdk.Common.Public.Communication.Commands
{
    using System.Runtime.InteropServices;

    /// <summary>
    /// The command set of one kind of device.
    /// </summary>
    [ComVisible(true)]
    public interface IDeviceCommands
    {
    }
}
