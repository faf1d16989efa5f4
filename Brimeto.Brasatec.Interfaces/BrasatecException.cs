using System;

namespace Brimeto.Brasatec
{
    /// <summary>
    /// Base of every error the SDK raises; carries the sensor's or driver's error code (0 when there
    /// is none; drivers also use -1 and codes above 255).
    /// </summary>
    public class BrasatecException : Exception
    {
        private readonly int errorCode;

        public BrasatecException()
        {
        }

        public BrasatecException(string message) : base(message)
        {
        }

        public BrasatecException(string message, Exception innerException) : base(message, innerException)
        {
        }

        public BrasatecException(string message, int errorCode) : base(message)
        {
            this.errorCode = errorCode;
        }

        public BrasatecException(string message, int errorCode, Exception innerException) : base(message, innerException)
        {
            this.errorCode = errorCode;
        }

        /// <summary>
        /// The error code the sensor reported.
        /// </summary>
        public int ErrorCode
        {
            get { return errorCode; }
        }
    }
}
