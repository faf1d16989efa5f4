/*
 * Holds two wire enums: a uint task kind, where 255 selects All, and a ushort query result.
 */
namespace Brimeto.Core.DeviceCommon
{
    internal enum TaskType : uint
    {
        Command = 1,
        Background = 2,
        All = 255
    }

    internal enum QueryStatus : ushort
    {
        None = 0,
        Present = 1,
        NotFound = 2
    }
}
