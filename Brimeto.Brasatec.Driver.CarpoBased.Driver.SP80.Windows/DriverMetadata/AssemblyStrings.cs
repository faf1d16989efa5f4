using System;


namespace DriverMetadata
{
    static class AssemblyStrings
    {
        internal const string CompanyName = "Brimeto Inc.";
        internal const string ProductName = "Brimeto Precision SDK";
        internal const string Copyright = "Copyright (c) 2020, Brimeto Inc.";
        internal const string FileVersion = "2022.0.387.25086";
        internal const string ProductVersion = "2022.0.387.25086";
    }

    [AttributeUsage(AttributeTargets.Assembly, AllowMultiple=false)]
    class AssemblyVersionAttribute : Attribute
    {
        public AssemblyVersionAttribute(String version)
        {
            // Rejecting null here keeps Version non-null, because only this constructor sets it;
            // an empty string is still accepted.
            if (version == null)
                throw new ArgumentNullException("version");

            Version = version;
        }

        public string Version { get; private set; }
    }
}
