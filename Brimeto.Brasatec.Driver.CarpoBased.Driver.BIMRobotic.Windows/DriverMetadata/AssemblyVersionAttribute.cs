using System;

namespace DriverMetadata
{
    /// <summary>
    /// With AllowMultiple set to false, an assembly can carry only one version, which keeps the
    /// version unambiguous.
    /// </summary>
    [AttributeUsage(AttributeTargets.Assembly, AllowMultiple = false)]
    class AssemblyVersionAttribute : Attribute
    {
        /// <summary>
        /// The driver version.
        /// </summary>
        private string version;
        /// <summary>
        /// The name relates to the version number.
        /// </summary>
        /// <param name="version">mandatory</param>
        public AssemblyVersionAttribute(string version)
        {
            // A null version is rejected here, so Version is never null once the attribute is
            // constructed.
            if (version == null)
            {
                throw new ArgumentNullException("version");
            }
            this.Version = version;
        }

        /// <summary>
        /// Gets the driver version.
        /// </summary>
        public string Version
        {
            get { return this.version; }
            // The setter is private, so the version can only be set through the constructor and
            // cannot change afterwards.
            private set { this.version = value; }
        }
    }
}
