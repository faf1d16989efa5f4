using System.Collections.Generic;
using Alrinor.Sdk.Common.Internal.Services;

namespace Alrinor.Sdk.Core.Services.Implementation
{
    /// <summary>
    /// Cuts the complete lines (ending in LF, usually CR LF) off the front of received TCP data; an
    /// incomplete last line stays in the buffer for the next read.
    /// </summary>
    internal class ExtractMessageService : IExtractMessageService
    {
        public List<byte[]> Extract(List<byte> data)
        {
            var messages = new List<byte[]>();
            int end;
            while ((end = data.IndexOf((byte)'\n')) >= 0)
            {
                messages.Add(data.GetRange(0, end + 1).ToArray());
                data.RemoveRange(0, end + 1);
            }
            return messages;
        }
    }
}
