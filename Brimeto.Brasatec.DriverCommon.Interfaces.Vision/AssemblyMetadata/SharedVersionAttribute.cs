/*
 * Defines an assembly-level attribute, allowed once per assembly, that keeps the version string
 * passed to its constructor, rejects null, and returns it through Version.
 */
using System;

namespace AssemblyMetadata
{
    [AttributeUsage(AttributeTargets.Assembly, AllowMultiple = false)]
    internal class SharedVersionAttribute : Attribute
    { 
        private string version;

        public SharedVersionAttribute(string version)
        {
            if (version == null)
                throw new ArgumentNullException("version");

            Version = version;
        }
        
        public string Version
        {
            get { return version; }
            private set { version = value; }
        }
    }
}
