/*
 * Looks up product versions by identifier and picks a product by serial. GetVersion builds on
 * GetCurrentVersion. It either returns the matching version itself or follows that version's Next
 * identifier one step.
 */
using System.Collections.Generic;
using System.Linq;
using Alrinor.Sdk.Common.Internal.Update;
using Alrinor.Sdk.Common.Internal.Update.Abstractions;
using Alrinor.Sdk.Common.Public.Update.Enums;

namespace Alrinor.Sdk.Core.Extensions.Update
{
    internal static class ProductExtensions
    {
        internal static ProductVersion GetCurrentVersion(this IProduct versionHolder,string version)
        {
            // Returns null when no version has this identifier.
            var result = versionHolder.Versions.FirstOrDefault(v => v.Identifier == version);
            return result;
        }

        internal static ProductVersion GetVersion(this IProduct versionHolder, string version,
            VersionType versionType)
        {
            var currentVersion = versionHolder.GetCurrentVersion(version);
            
            // Any VersionType other than Current is resolved as the following version.
            if (versionType == VersionType.Current)
            {
                return currentVersion;
            }
            
            // Returns null if the current version is unknown or has no successor.
            if (currentVersion?.Next == null)
            {
                return null;
            }

            var result = versionHolder.Versions.FirstOrDefault(v => v.Identifier == currentVersion.Next);
            return result;
        }


        internal static T SelectCorrectFirmware<T>(this IEnumerable<T> serialHolder, string serial)
            where T : IProduct
        {
            // Returns default when no product's Serial accepts the serial.
            var result = serialHolder.FirstOrDefault(c => c.Serial.InRange(serial));
            return result;
        }
    }
}
