/*
 * Defines an internal assembly-level attribute that stores a file version string and a static
 * class of constant metadata strings, where the version and file version hold the same value.
 */
using System;

namespace System.Reflection
{
    [AttributeUsage(AttributeTargets.Assembly, AllowMultiple = false)]
    internal class AssemblyFileVersionAttribute : Attribute
    {
        public AssemblyFileVersionAttribute(string version)
        {
            // Only null is rejected, so an empty or malformed version string is stored unchanged.
            if (version == null)
            {
                throw new ArgumentNullException("version");
            }

            this.Version = version;
        }

        /// <summary>
        /// The private setter means the value can only be set once, through the constructor.
        /// </summary>
        public string Version { get; private set; }
    }
}

internal static class CommonAssemblyInfo
{
    internal const string Company = "Brimeto Inc.";
    internal const string Product = "Brimeto Precision SDK";
    internal const string Copyright = "Copyright (c) 2020, Brimeto Inc.";
    internal const string Version = "2022.0.387.25086";
    internal const string FileVersion = "2022.0.387.25086";
}
