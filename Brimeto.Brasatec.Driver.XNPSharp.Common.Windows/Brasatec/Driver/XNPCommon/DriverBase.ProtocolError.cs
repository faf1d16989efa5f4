using Brimeto.Core.XnpProtocol;

namespace Brimeto.Brasatec.Driver.XNPCommon
{
    abstract partial class DriverBase
    {
        /// <summary>
        /// A request the device could not take or answer (ProtocolError), with the device's code.
        /// </summary>
        private static BrasatecException HandleProtocolError(GenericError genericError)
        {
            var errorString = (string)genericError.ErrorString;
            var errorCode = (byte)genericError.ErrorCode;
            return new BrasatecException($"Protocol error {errorString}", errorCode);
        }
    }
}
