/*
 * Byte function codes 1 to 3 for PIN and PUK handling.
 */
namespace Brimeto.Core.SupervisorManagement
{
    /// <summary>
    /// Function Id
    /// </summary>
    internal enum FunctionId : byte
    {
        SetPin = 1,
        GetPinPukStatus = 2,
        GetPinPuk = 3,
    }
}
