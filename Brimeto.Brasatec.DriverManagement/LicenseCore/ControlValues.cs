using System;
using System.Collections.Generic;

namespace LicenseCore
{
    /// <summary>
    /// The values of a licence file, decoded by the native licensing library: one "name=value"
    /// line each.
    /// </summary>
    internal class ControlValues
    {
        private readonly Dictionary<string, string> values = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);

        public ControlValues(LicenseSource source)
        {
            var content = LicensingNative.DecodeLicense(source.ReadLicense());
            foreach (var line in content.Split(new[] { '\r', '\n' }, StringSplitOptions.RemoveEmptyEntries))
            {
                var separator = line.IndexOf('=');
                if (separator > 0)
                {
                    values[line.Substring(0, separator).Trim()] = line.Substring(separator + 1).Trim();
                }
            }
        }

        /// <summary>The value of that name, or an empty string when the licence has none.</summary>
        public string GetValue(string name)
        {
            string value;
            return values.TryGetValue(name, out value) ? value : string.Empty;
        }

        /// <summary>The comma-separated entries of that name.</summary>
        public IEnumerable<string> GetList(string name)
        {
            foreach (var entry in GetValue(name).Split(new[] { ',' }, StringSplitOptions.RemoveEmptyEntries))
            {
                yield return entry.Trim();
            }
        }
    }
}
