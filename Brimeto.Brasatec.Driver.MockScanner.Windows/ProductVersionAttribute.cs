/*
 * Defines an assembly-level attribute that records one product version string; the compiler
 * rejects a second use on the same assembly.
 */
using System;

namespace App.Scanning {
    [AttributeUsage(AttributeTargets.Assembly, AllowMultiple = false)]
    internal class ProductVersionAttribute :
        Attribute {
        public ProductVersionAttribute(string version) {
            // A null version throws at construction, so any created attribute holds a non-null
            // Version.
            this.Version = version ?? throw new ArgumentNullException(nameof(version));
        }
        public string Version {
            get;
            private set;
        }
    }
}
