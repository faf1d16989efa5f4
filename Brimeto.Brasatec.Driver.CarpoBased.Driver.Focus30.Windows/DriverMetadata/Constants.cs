using System;

namespace DriverMetadata
{
    /// <summary>
    /// AllowMultiple is false, so an assembly carries at most one build version.
    /// </summary>
    [AttributeUsage(AttributeTargets.Assembly, AllowMultiple = false, Inherited = true)]
    internal class AssemblyBuildVersionAttribute: Attribute
    {
        private string strTCVersion;

        public AssemblyBuildVersionAttribute(string version)
        {
            // A null version is rejected here, so Version is never null once constructed.
            if (null == version)
                throw new ArgumentNullException("version");
            this.Version = version;
        }

        public string Version
        {
            get { return strTCVersion; }
            private set { strTCVersion = value; }
        }
    }

    static internal class ProductConstants
    {
        /// <summary>
        /// Assembly copyright identification string
        /// </summary>
        internal const string Copyright = "Copyright (c) 2020, Brimeto Inc.";
        /// <summary>
        /// Product name string
        /// </summary>
        internal const string Product = "Brimeto Precision SDK";
        /// <summary>
        /// Assembly version string
        /// </summary>
        internal const string Version = "2022.0.387.25086";
        /// <summary>
        /// Assembly file version string
        /// </summary>
        internal const string FileVersion = "2022.0.387.25086";
        /// <summary>
        /// Assembly company attribute
        /// </summary>
        internal const string Company = "Brimeto Inc.";
    }
}
