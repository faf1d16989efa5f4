/*
 * Declares an assembly-level attribute, allowed once per assembly, that carries a version string.
 * The constructor rejects null with ArgumentNullException and stores the text through a private
 * setter, so it cannot change after construction.
 */
using System;

namespace App.BrasatecDriver
{
[AttributeUsage(AttributeTargets.Assembly, AllowMultiple=false)]
    class AssemblyVersionAttribute : Attribute
    {
        // Fields
        private string mVersion;

        // Constructors
        public AssemblyVersionAttribute(string version)
        {
            if (version == null)
            {
                throw new ArgumentNullException("version");
            }

            Version = version;
        }

        // Properties
        public string Version
        {
            get
            {
                return mVersion;
            }
            private set
            {
                mVersion = value;
            }
        }
    }
}
