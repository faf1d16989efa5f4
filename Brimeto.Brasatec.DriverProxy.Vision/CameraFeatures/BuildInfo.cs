using System;

namespace CameraFeatures
{
    /// <summary>
    /// Constants for assembly attributes; both version strings must be kept equal when changed.
    /// </summary>
    internal static class BuildInfo
    {
        internal const String Company = "Brimeto Inc.";
        internal const String Product = "Brimeto Precision SDK";
        internal const String Copyright = "Copyright (c) 2020, Brimeto Inc.";
        internal const String FileVersion = "2022.0.387.25086";
        internal const String ProductVersion = "2022.0.387.25086";
    }
}
