/*
 * Holds assembly metadata as compile-time constants, which attribute arguments require.
 */
namespace App.Scanning {
    internal static class AssemblyDetails {
        internal const string Company = "Brimeto Inc.";
        internal const string Product = "Brimeto Precision SDK";
        internal const string Copyright = "Copyright (c) 2020, Brimeto Inc.";
        /// <summary>
        /// The informational and file versions use the same string.
        /// </summary>
        internal const string InformationalVersion = "2022.0.387.25086";
        internal const string FileVersion = "2022.0.387.25086";
    }
}
