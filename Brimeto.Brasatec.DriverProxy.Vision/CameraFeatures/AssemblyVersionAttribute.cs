/*
 * Carries a version string as an assembly-level attribute that may appear once. The constructor
 * rejects null, and the private setter means the value is fixed at construction.
 */
using System;

namespace CameraFeatures
{
    [AttributeUsage(AttributeTargets.Assembly, AllowMultiple = false)]
    internal class AssemblyVersionAttribute : Attribute
    {
        private string _version;
        public AssemblyVersionAttribute(string version)
        {
            if (version == null)
            {
                throw new ArgumentNullException("version");
            }
            Version = version;
        }

        public string Version
        {
            get
            {
                return _version;
            }
            private set
            {
                _version = value;
            }
        }
    }
}
