namespace Brimeto.Core
{
    /// <summary>
    /// The device (actor) types of the XNP protocol; the supervisor is 0xFF, as its handler's
    /// interface id.
    /// </summary>
    internal enum DeviceTypes : byte
    {
        Test = 0x64,
        Supervisor = 0xFF
    }

}

namespace Brimeto.Core.CommonTypes
{
    /// <summary>
    /// The data type ids of trace records (TraceHeader.DataTypeId) that the client itself reads.
    /// </summary>
    internal enum TraceTypes : ushort
    {
        Internal = 0
    }
}
