using System;

namespace AssemblyMetadata
{
    /// <summary>
    /// Assigns a version number to an assembly.
    /// </summary>
    /// <remarks>
    /// You can specify the full version or use the default revision/build number.
    /// </remarks>
    [AttributeUsage(AttributeTargets.Assembly, AllowMultiple = false)]
    internal class BrasatecVersionAttribute : Attribute
    {
        /// <summary>
        /// Initializes a new instance of the BrasatecVersionAttribute class.
        /// </summary>
        /// <param name="version">A string containing the full version of the assembly.</param>
        public BrasatecVersionAttribute(string version)
        {
            // Only null is refused; an empty or badly formed version string is stored as given.
            if (version == null)
            {
                throw new ArgumentNullException("version");
            }

            // The attribute is limited to one per assembly, so this is the single version value
            // for it.
            Version = version;
        }

        /// <summary>
        /// Gets the full version of the assembly.
        /// </summary>
        public string Version { get; private set; }
    }
}
