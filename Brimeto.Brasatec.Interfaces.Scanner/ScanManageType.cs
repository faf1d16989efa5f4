namespace Brimeto.Brasatec.Interfaces.Scanner
{
    /// <summary>Defines the possible scan storage and management options.</summary>
    public enum ScanManageType
    {
        /// <summary>A scan to be stored in the Recorded Project Database.</summary>
        InternalStorage,

        /// <summary>A scan file to be written to the data collector files stored in the data collectors file system.</summary>
        ExternalStorage,

        /// <summary>Other names callers use for the types above.</summary>
        HandledBySdk = InternalStorage,
        ToExternalStorage = ExternalStorage
    }
}
