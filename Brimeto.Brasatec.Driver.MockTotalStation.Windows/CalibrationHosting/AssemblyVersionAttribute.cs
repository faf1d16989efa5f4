/*
 * Declares an assembly-level attribute, allowed once per assembly, that holds a version string;
 * null is rejected in the constructor, so Version is never null afterwards.
 */
using System;

namespace CalibrationHosting
{
    /// <summary>
    /// Defines AssemblyVersionAttribute on assembly level.
    /// </summary>
    [AttributeUsage(AttributeTargets.Assembly, AllowMultiple = false)]
    internal class AssemblyVersionAttribute : Attribute
    {
        public AssemblyVersionAttribute(String version)
        {
            if (version == null)
            {
                throw new ArgumentNullException("version");
            }

            Version = version;
        }

        public String Version { get; private set; }
    }
}
