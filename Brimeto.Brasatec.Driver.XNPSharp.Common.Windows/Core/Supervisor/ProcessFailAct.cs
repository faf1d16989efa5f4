namespace Brimeto.Core.Supervisor
{
    /// <summary>
    /// Actions when process in device start fails
    /// </summary>
    internal enum ProcessFailAct : byte
    {
        /// <summary>
        /// The action the device takes when a process fails to start.
        /// </summary>
        Nothing = 0,
        Restart = 1,
        AlternativeParams = 2
    }
}
