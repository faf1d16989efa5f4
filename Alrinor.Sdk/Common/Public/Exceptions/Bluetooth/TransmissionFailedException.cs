using System.Runtime.InteropServices;

namespace Alrinor.Sdk.Common.Public.Exceptions.Bluetooth
{
    /// <summary>
    /// Writing to a Bluetooth characteristic failed.
    /// </summary>
    [ComVisible(true)]
    public class TransmissionFailedException : ConnectionException
    {
        public TransmissionFailedException(string message) : base(message)
        {
        }
    }
}
