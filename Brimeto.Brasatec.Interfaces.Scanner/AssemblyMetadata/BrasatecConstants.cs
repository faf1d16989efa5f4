namespace AssemblyMetadata
{
    /// <summary>
    /// Constants used throughout the BRASATEC Layer.
    /// </summary>
    internal static class BrasatecConstants
    {
        /// <summary>
        /// The author of the interface.
        /// </summary>
        internal const string Author = "Brimeto Inc.";

        /// <summary>
        /// The title of the interface.
        /// </summary>
        internal const string Title = "Brimeto Precision SDK";
        
        /// <summary>
        /// The copyright of the interface.
        /// </summary>
        internal const string Copyright = "Copyright (c) 2020, Brimeto Inc.";

        /// <summary>
        /// The overall version number of the interface (format: Major.Minor.Build.Revision)
        /// </summary>
        internal const string Version = "2022.0.387.25086";

        /// <summary>
        /// The commands version number of the interface.
        /// </summary>
        internal const string CommandsVersion = "2022.0.387.25086";
    }
}
