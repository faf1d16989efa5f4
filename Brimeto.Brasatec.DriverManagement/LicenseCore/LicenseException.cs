using System;

namespace LicenseCore
{
    /// <summary>The application has no valid licence for a driver, or its licence cannot be read.</summary>
    public class LicenseException : Exception
    {
        public LicenseException(string message) : base(message)
        {
        }

        public LicenseException(string message, Exception innerException) : base(message, innerException)
        {
        }
    }
}
