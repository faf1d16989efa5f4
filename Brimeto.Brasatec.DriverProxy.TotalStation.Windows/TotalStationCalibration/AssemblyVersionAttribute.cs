namespace TotalStationCalibration
{
    using System;

    /// <summary>
    /// Describes version information
    /// </summary>
    [AttributeUsage(AttributeTargets.Assembly, AllowMultiple = false)]
    internal class AssemblyVersionAttribute : Attribute
    {
         /// <summary>
         /// Initializes a new instance of the <see cref="AssemblyVersionAttribute"/> class.
         /// Specifies shown version.
         /// </summary>
         /// <param name="version">
         /// Version string that will be shown.
         /// </param>
        public AssemblyVersionAttribute(string version)
        {
            // A null version is rejected at once, so Version is never null after construction.
            if (version == null)
            {
                throw new ArgumentNullException("version");
            }

            this.Version = version;
        }

        /// <summary>
        /// Gets version string
        /// </summary>
        /// <value>
        /// Version string
        /// </value>
        public string Version { get; private set; }
    }
}
