/*
 * Defines an attribute allowed once per assembly that holds a version string; the constructor
 * rejects null with ArgumentNullException.
 */
namespace Markers
{
    using System;

    [AttributeUsage(AttributeTargets.Assembly, AllowMultiple = false)]
    internal class AssemblyVersionInfoAttribute : Attribute
    {
        public AssemblyVersionInfoAttribute(string version)
        {
            if (version == null)
                throw new ArgumentNullException("version");
            Version = version;
        }

        public string Version { get; private set; }
    }
}
