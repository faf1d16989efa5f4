using System;
using Brimeto.Brasatec;

namespace DriverMetadata
{
    class DriverInformation : IDriverInformation
    {
        #region IProxyInformation Members

        public Guid UniqueId
        {
            // Each get builds a new Guid from the same literal, so the value is equal across calls
            // and instances.
            get { return new Guid("41628196-9740-423F-9643-2A5902D4A5AD"); }
        }

        public string DisplayName
        {
            get { return "Brimeto SP80 Proxy Driver"; }
        }

        public string Version
        {
            get { return AssemblyStrings.ProductVersion; }
        }

        public string Copyright
        {
            get { return AssemblyStrings.Copyright; }
        }

        #endregion

        #region IDriverInformation Members

        /// <summary>
        /// This is the only IDriverInformation member; the properties above implement
        /// IProxyInformation.
        /// </summary>
        public string LicenseName
        {
            get { return "SpectraPrecisionGNSS"; }
        }

        #endregion
    }
}
