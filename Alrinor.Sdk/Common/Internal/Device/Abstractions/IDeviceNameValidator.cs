namespace Alrinor.Sdk.Common.Internal.Device.Abstractions
{
    /// <summary>
    /// Tells whether a name or answer belongs to a supported device.
    /// </summary>
    internal interface IDeviceNameValidator
    {
        bool Validate(string name);
    }
}
