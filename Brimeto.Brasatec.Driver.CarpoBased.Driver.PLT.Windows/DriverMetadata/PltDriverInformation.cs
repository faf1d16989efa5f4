using System;

namespace DriverMetadata
{
    /// <summary>
    /// defines the PLTDriver's identity, version and license name
    /// </summary>
    internal class PltDriverInformation : Brimeto.Brasatec.IDriverInformation
    {
        #region IDriverInformation implementation

        /// <summary>
        /// unique GUID for this driver
        /// </summary>
        public Guid UniqueId => new Guid("268EEF88-F951-407B-B009-E791FDF9E54D");

        /// <summary>
        /// Display name shown by the host's driver manager; it is fixed text and does not come from
        /// ProductInfo.
        /// </summary>
        public string DisplayName => "Brimeto PLT Proxy Driver";

        /// <summary>
        /// Reported version follows ProductInfo.ProductVersion, so changing that constant changes
        /// what the host reports for this driver.
        /// </summary>
        public string Version => ProductInfo.ProductVersion;

        public string Copyright => "Copyright (c) 2020, Brimeto Inc.";

        /// <summary>
        /// Licence name the host checks this driver against; it differs from the display name and
        /// the namespace string.
        /// </summary>
        public string LicenseName => "BrimetoPLT";

        #endregion IDriverInformation implementation
    }
}
