namespace Brimeto.Brasatec.Interfaces.Scanner
{
    using Brimeto.Brasatec;

    /// <summary>
    /// Defines the instrument's scanning state.
    /// </summary>
    public enum ScanState
    {
        /// <summary>
        /// The instrument is in standby mode (not scanning).
        /// </summary>
        Idle,

        /// <summary>
        /// The instrument is starting to scan.
        /// </summary>
        Starting,

        /// <summary>
        /// The instrument is scanning.
        /// </summary>
        Running,

        /// <summary>
        /// The instrument is post processing the scan data.
        /// </summary>
        PostProcessing,

        /// <summary>
        /// The instrument is being suspended.
        /// </summary>
        Suspending,

        /// <summary>
        /// The instrument has suspended scanning.
        /// </summary>
        Suspended,

        /// <summary>
        /// The instrument is resuming from being suspended.
        /// </summary>
        Resuming,

        /// <summary>
        /// The instrument is in the process of stopping the scan.
        /// </summary>
        Stopping,

        /// <summary>Other names callers use for the states above.</summary>
        NoneActive = Idle,
        NotScanning = Idle,
        PreScan = Starting,
        Scanning = Running,
        Completing = PostProcessing,
        Paused = Suspended,

        ScanComplete = Stopping + 1,

        Cancelling = Stopping + 2,

        Error = Stopping + 3
    }
}
