namespace Alrinor.Sdk.Common.Internal.Discovery
{
    using System.Runtime.InteropServices;

    /// <summary>
    /// State of a radio interface; the numbers are the operating system's, which the availability
    /// services cast from.
    /// </summary>
    [ComVisible(true)]
    public enum RadioState
    {
        Unknown = 0,
        On = 1,
        Off = 2,
        Disabled = 3,
    }
}
