namespace Brimeto.Core.SupervisorDiagnostic
{
    /// <summary>
    /// Specifies the requested test action to perform in device
    /// </summary>
    internal enum TestAction : uint
    {
        /// <summary>
        /// Only one action is defined besides None.
        /// </summary>
        None = 0x00000000,
        SimulateBatteryCritical = 0x00000001,       // Battery has reached critical level, stops device
    }
}
