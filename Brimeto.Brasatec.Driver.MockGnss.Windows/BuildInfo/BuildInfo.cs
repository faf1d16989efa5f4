namespace BuildInfo
{
    using System;

    /// <summary>
    /// Marks an assembly with its product version.
    /// </summary>
    [AttributeUsage(AttributeTargets.Assembly, AllowMultiple = false)]
    internal class VersionAttribute : Attribute
    {
        /// <summary>
        /// The product version.
        /// </summary>
        private string version;

        /// <summary>
        /// Initializes a new instance of the <see cref="VersionAttribute"/> class.
        /// </summary>
        /// <param name="version">The product version.</param>
        public VersionAttribute(string version)
        {
            if (version == null)
            {
                // Rejecting null here means Version never returns null for an attribute built
                // through this constructor.
                throw new ArgumentNullException("version");
            }

            // Set through the private setter so the value stays fixed once the attribute exists.
            this.Version = version;
        }

        /// <summary>
        /// Gets the product version.
        /// </summary>
        public string Version
        {
            get
            {
                return this.version;
            }

            private set
            {
                this.version = value;
            }
        }
    }

    /// <summary>
    /// Product metadata shared by the assembly attributes.
    /// </summary>
    internal static class ProductInfo
    {
        internal const string CompanyName = "Brimeto Inc.";
        internal const string ProductName = "Brimeto Precision SDK";
        internal const string Copyright = "Copyright (c) 2020, Brimeto Inc.";
        /// <summary>
        /// Keep this equal to the strings passed to AssemblyVersion, AssemblyFileVersion and
        /// Version in the assembly info, which repeat it literally rather than reading these
        /// constants.
        /// </summary>
        internal const string ProductVersion = "2022.0.387.25086";
        internal const string AssemblyVersion = "2022.0.387.25086";
    }
}
