namespace Alrinor.Sdk.Common.Internal.Services
{
    using System.Collections.Generic;

    /// <summary>
    /// Interface for validating licenses.
    /// </summary>
    internal interface ILicenseService
    {
        /// <summary>
        /// Reads licenses. Makes decoding, verification and validation.
        /// </summary>
        /// <param name="licenses">Encoded and enctypted license keys.</param>
        void SetLicenses(IEnumerable<string> licenses);

        /// <summary>
        /// Gets a value indicating whether Alrinor license key is present and valid.
        /// </summary>
        bool AlrinorLicenseKeyValid { get; }

        /// <summary>
        /// Gets a value indicating whether Elteza license key is present and valid.
        /// </summary>
        bool EltezaLicenseKeyValid { get; }

        /// <summary>
        /// Gets a value indicating whether Update license key is present and valid.
        /// </summary>
        bool UpdateLicenseKeyValid { get; }

        /// <summary>
        /// Gets a value indicating whether Update Intern license key is present and valid.
        /// </summary>
        bool UpdateInternLicenseKeyValid { get; }
    }
}
