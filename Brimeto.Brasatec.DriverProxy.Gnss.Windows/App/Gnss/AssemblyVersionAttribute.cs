using System;

namespace App.Gnss
{
    /// <summary>
    /// AllowMultiple is false, so the assembly can carry at most one version string.
    /// </summary>
    [AttributeUsage(AttributeTargets.Assembly, AllowMultiple = false)]
    internal class AssemblyVersionAttribute : Attribute
    {
        private string _version;

        /// <summary>
        /// Initializes a new instance of the <see cref="AssemblyVersionAttribute"/> class.
        /// </summary>
        /// <param name="version">The externally compiled version.</param>
        /// <exception cref="System.ArgumentNullException"><paramref name="version"/> is <c>null</c></exception>
        public AssemblyVersionAttribute(string version)
        {
            // Null is rejected so Version is never null once the attribute is built. Empty strings
            // are still accepted.
            if (version == null)
            {
                throw new ArgumentNullException("version");
            }

            Version = version;
        }

        /// <summary>
        /// Gets or sets the version.
        /// </summary>
        public string Version
        {
            get { return _version; }
            // The setter is private, so the version is fixed once the attribute is constructed.
            private set { _version = value; }
        }
    }
}
