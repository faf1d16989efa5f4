using System.Reflection;

[assembly: AssemblyCompanyAttribute("Brimeto Inc.")]
[assembly: AssemblyProductAttribute("Brimeto Precision SDK")]
[assembly: AssemblyCopyrightAttribute("Copyright (c) 2020, Brimeto Inc.")]
[assembly: AssemblyInformationalVersionAttribute("2022.0.387.25086")]
[assembly: AssemblyFileVersionAttribute("2022.0.387.25086")]
[assembly: TotalStationCalibration.AssemblyVersion("2022.0.387.25086")]

namespace TotalStationCalibration
{
    /// <summary>
    /// Holds version information needed for assembly version checks
    /// </summary>
    internal static class AssemblyInfo
    {
        /// <summary>
        /// Name of company who developed the assembly
        /// </summary>
        internal const string Company = "Brimeto Inc.";

        /// <summary>
        /// Gets the product name
        /// </summary>
        internal const string Product = "Brimeto Precision SDK";

        /// <summary>
        /// Gets the copyright part
        /// </summary>
        internal const string Copyright = "Copyright (c) 2020, Brimeto Inc.";

        /// <summary>
        /// Gets the version number of assembly
        /// </summary>
        internal const string AssemblyVersion = "2022.0.387.25086";

        /// <summary>
        /// Gets the file version info
        /// </summary>
        internal const string AssemblyFileVersion = "2022.0.387.25086";
    }
}
