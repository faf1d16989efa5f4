/*
 * SyncMode starts at 1, so its default value 0 has no name, while SyncStatus runs from 0 to 5.
 */
namespace Brimeto.Core.XnpInternal
{
    internal enum SyncMode : byte
    {
        Soft = 1,
        Capture = 2,
        RtcUtc = 3
    }

    internal enum SyncStatus : uint
    {
        Off = 0,
        InternalRtc = 1,
        Soft = 2,
        Wait = 3,
        Ok = 4,
        Error = 5
    }
}
