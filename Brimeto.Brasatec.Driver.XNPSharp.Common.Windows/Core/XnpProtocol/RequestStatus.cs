/*
 * Byte request status codes, consecutive from Ok = 0 to XnpClientError = 14.
 */
namespace Brimeto.Core.XnpProtocol
{
    /// <summary>
    /// Status of a request
    /// </summary>
    internal enum RequestStatus : byte
    {
        /// <summary>
        /// default(RequestStatus) is Ok, so an unset status reads as success.
        /// </summary>
        Ok                      = 0,
        Failed                  = 1,
        Busy                    = 2,
        Aborted                 = 3,
        Timeout                 = 4,
        ProtocolError           = 5,
        HardwareError           = 6,
        RuntimeError            = 7,
        PermanentHardwareError  = 8,
        CriticialExepctionError = 9,
        ClientSoftwareError     = 10,
        CapabilityError         = 11,
        FunctionError           = 12,
        LinkDown                = 13,
        /// <summary>
        /// XnpClientError, 14, is the highest code, so new codes continue at 15.
        /// </summary>
        XnpClientError          = 14
    }
}
