namespace Brimeto.Core.InstrumentConnect
{
    /// <summary>
    /// Event Id 
    /// </summary>
    internal enum EventId : byte
    {
        /// <summary>
        /// Event publishing the result of a Prepare operation
        /// </summary>
        PrepareComplete = 1
    }

    /// <summary>
    /// Function Id
    /// </summary>
    internal enum FunctionId : byte
    {
        /// <summary>
        /// Prepare results come back through the PrepareComplete event rather than only in the
        /// response.
        /// </summary>
        Prepare = 1
    }
    /// <summary>
    /// Values 5 to 7 are never assigned; DeviceRegistrationFailed is 8 and Unknown is 255.
    /// </summary>
    internal enum PrepareStatus : byte
    {
        None = 0,
        Ok = 1,
        /// <summary>
        /// Another client holds a Prepare session on the wired peripheral
        /// </summary>
        AnotherSessionInUse = 2,
        /// <summary>
        /// The Prepare session is in progress
        /// </summary>
        InProgress = 3,
        MissingDevice = 4,
        DeviceRegistrationFailed = 8,      //  - missing configuration or other error

        Unknown = 255
    }
}
