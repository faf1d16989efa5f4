using System;

namespace Brimeto.Brasatec
{
    /// <summary>
    /// Base of every error the SDK raises; carries the sensor's error code (0 when there is none).
    /// </summary>
    public class BrasatecException : Exception
    {
        private readonly byte errorCode;

        public BrasatecException()
        {
        }

        public BrasatecException(string message) : base(message)
        {
        }

        public BrasatecException(string message, Exception innerException) : base(message, innerException)
        {
        }

        public BrasatecException(string message, byte errorCode) : base(message)
        {
            this.errorCode = errorCode;
        }

        public BrasatecException(string message, byte errorCode, Exception innerException) : base(message, innerException)
        {
            this.errorCode = errorCode;
        }

        /// <summary>
        /// The error code the sensor reported.
        /// </summary>
        public byte ErrorCode
        {
            get { return errorCode; }
        }
    }
}
