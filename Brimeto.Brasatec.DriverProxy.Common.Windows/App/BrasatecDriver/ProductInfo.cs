namespace App.BrasatecDriver
{
    /// <summary>
    /// These are compile-time constants. Code that reads them gets the value copied in at build
    /// time, so changing one requires rebuilding every user in this assembly.
    /// </summary>
    internal static class ProductInfo
    {
        internal const string CompanyName = "Brimeto Inc.";
        internal const string ProductName = "Brimeto Precision SDK";
        internal const string Copyright = "Copyright (c) 2020, Brimeto Inc.";
        /// <summary>
        /// This uses the four-part major.minor.build.revision form. Each part has to stay a plain
        /// number for it to parse as a version.
        /// </summary>
        internal const string ProductVersion = "2022.0.387.25086";
        /// <summary>
        /// This is kept identical to ProductVersion, so update both strings together.
        /// </summary>
        internal const string FileVersion = "2022.0.387.25086";
    }
}
