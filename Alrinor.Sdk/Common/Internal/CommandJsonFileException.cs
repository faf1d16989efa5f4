using System;
using System.Runtime.InteropServices;

namespace Alrinor.Sdk.Common.Internal
{
    /// <summary>
    /// Command file exception - example thrown when file is missing, or content doesn't fit pattern.
    /// </summary>
    [ComVisible(true)]
    public class CommandJsonFileException : Exception
    {
        /// <summary>
        /// Create a new <see cref="CommandJsonFileException"/> with the specified message.
        /// </summary>
        public CommandJsonFileException(string message) : base(message)
        {
        }
    }
}
