using System;

namespace DriverMetadata
{
    /// <summary>
    /// Defines the version expected of Drivers that use this library.
    /// </summary>
    [AttributeUsage(AttributeTargets.Assembly, AllowMultiple = false)]
    internal class BuildVersionAttribute : Attribute
    {
        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="version">Expected Driver library version</param>
        public BuildVersionAttribute(String version)
        {
            // A null version is rejected at construction, so Version is never null once the
            // attribute exists. An empty string is still accepted. Because AllowMultiple is false,
            // an assembly can carry at most one expected version.
            this.Version = (version != null) ? version : throw new ArgumentNullException("version");
        }

        /// <summary>
        /// Expected Driver library version
        /// </summary>
        public String Version { get; private set; }
    }

    /// <summary>
    /// Version info and display strings that might be used in branding
    /// </summary>
    internal static class ProductInfo
    {
        /// <summary>
        /// Product name
        /// </summary>
        internal const String ProductName = "Brimeto Precision SDK";

        /// <summary>
        /// Product Copyright
        /// </summary>
        internal const String Copyright = "Copyright (c) 2020, Brimeto Inc.";

        /// <summary>
        /// Product version
        /// </summary>
        internal const String ProductVersion = "2022.0.387.25086";

        /// <summary>
        /// File version
        /// </summary>
        internal const String FileVersion = "2022.0.387.25086";

        /// <summary>
        /// Driver Manufacturer
        /// </summary>
        internal const String CompanyName = "Brimeto Inc.";
    }
}
