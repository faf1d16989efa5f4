/*
 * Builds the URL of a device's update.json. It concatenates the version info's Brand and Id,
 * hashes the result with SHA-256, and appends the lowercase hex digest plus "/update.json" to a
 * base URL chosen from the license state. It returns null when no update license key is valid.
 */
using System.Security.Cryptography;
using System.Text;
using Alrinor.Sdk.Common.Internal.Services;
using Alrinor.Sdk.Common.Internal.Update;

namespace Alrinor.Sdk.Core.Services.Implementation
{
    internal class UrlComposer : IUrlComposer
    {
        private const string BaseUrlUpdate = "https://updates.example/b262f5f2/";
        private const string BaseUrlUpdateIntern = "https://update-server.example/b262f5f2/";

        private readonly ILicenseService _licenseService;

        public UrlComposer(ILicenseService licenseService)
        {
            _licenseService = licenseService;
        }

        public string Compose(YetiVersionInfo versionInfo)
        {
            // No separator is used, so Brand "ab" with Id "c" hashes the same as Brand "a" with Id
            // "bc".
            var versionInfoRaw = versionInfo.Brand + versionInfo.Id;

            var expected = ComputeSha256Hash(versionInfoRaw);

            var baseUrl = GetBaseUrl();

            return baseUrl == null ? null : $"{baseUrl}{expected}/update.json";
        }

        private string GetBaseUrl()
        {
            // The intern key is checked first, so when both keys are valid the intern base URL
            // wins.
            if (_licenseService.UpdateInternLicenseKeyValid)
                return BaseUrlUpdateIntern;
            return _licenseService.UpdateLicenseKeyValid ? BaseUrlUpdate : null;
        }

        private static string ComputeSha256Hash(string rawData)
        {
            using (var sha256Hash = SHA256.Create())
            {
                var bytes = sha256Hash.ComputeHash(Encoding.UTF8.GetBytes(rawData));
                
                var builder = new StringBuilder();
                foreach (var b in bytes)
                {
                    // Each byte becomes two lowercase hex digits, so byte 10 gives "0a" and the
                    // 32-byte digest gives 64 characters.
                    builder.Append(b.ToString("x2"));
                }
                return builder.ToString();
            }
        }
    }
}
