namespace Brimeto.Core.DeviceCommon
{
    /// <summary>
    /// Function Id
    /// </summary>
    internal enum FunctionId : byte
    {
        //Available for all devices
        /// <summary>
        /// Messagge transport health check.
        /// </summary>
        Bounce = 210,
        /// <summary>
        /// Start the telemetry stream and accompanying data rate.
        /// </summary>
        StartStreamWithData = 211,
        /// <summary>
        /// Stop the telemetry stream.
        /// </summary>
        StopStreamWithData = 212,
        StopCommand = 216,
        /// <summary>
        /// Stop the current command.
        /// </summary>
        Stop = 217,
        /// <summary>
        /// Read the protocol trace settings.
        /// </summary>
        ReadTraceSettings = 220,
            /// <summary>
            /// Get information about the range of trace flags that are
            /// supported.
            /// </summary>
        TraceMaskBitInformation = 237,
        /// <summary>
        /// Forces all locally stored traces to be sent to the client.
        /// </summary>
        SendLocallyStoredTrace = 218,
        /// <summary>
        /// Clear all locally stored traces.
        /// </summary>
        ClearLocallyStoredTrace = 219,
        /// <summary>
        /// Store the current protocol trace settings so they'll be active on the next boot.
        /// </summary>
        StoreTraceStartSettings = 221,
        /// <summary>
        /// Clear any stored trace settings from the device.
        /// </summary>
        ClearStoredTraceSettings = 222,
        /// <summary>
        /// These five ids reuse small values that are below the range used by the entries above, so
        /// the numeric order of this enum does not follow its member order.
        /// </summary>
        SetClientBounceMode = 1,
        SendServiceLogEntries = 2,
        ClearServiceLogEntries = 3,
        WriteServiceLogEntry = 4,
        QueryRequestStatus = 5
    }
}
