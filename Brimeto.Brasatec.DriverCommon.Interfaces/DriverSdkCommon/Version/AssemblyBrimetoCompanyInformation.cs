using System;

namespace DriverSdkCommon.Version
{
    [AttributeUsage(AttributeTargets.Assembly, AllowMultiple = false)]
    class AssemblySdkVersionAttribute : Attribute
    {
        public AssemblySdkVersionAttribute(string version)
        {
            // Rejecting null guarantees that AssemblyVersion is never null.
            if (version == null)
                throw new ArgumentNullException("version");

            AssemblyVersion = version;
        }

        public string AssemblyVersion { get; private set; }
    }

    static class AssemblyBrimetoCompanyInformation
    {
        internal const string Company = "Brimeto Inc.";
        internal const string Product = "Brimeto Precision SDK";
        internal const string Copyright = "Copyright (c) 2020, Brimeto Inc.";
        internal const string CurrentVersion = "2022.0.387.25086";
        internal const string CurrentSdkVersion = "2022.0.387.25086";
    }
}
