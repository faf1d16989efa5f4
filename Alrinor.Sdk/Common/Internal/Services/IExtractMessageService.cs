namespace Alrinor.Sdk.Common.Internal.Services
{
    using System.Collections.Generic;

    /// <summary>
    /// Interface for extract message service.
    /// </summary>
    internal interface IExtractMessageService
    {
        /// <summary>
        /// For given list of bytes, extracts stored messages.
        /// </summary>
        /// <param name="data">List of bytes to extract messages from.</param>
        /// <returns>A collection of messages.</returns>
        List<byte[]> Extract(List<byte> data);
    }
}
