using System.IO;

namespace Brimeto.Types
{
    /// <summary>
    /// Interface of serializing Types to memory or stream
    /// </summary>
    internal interface ICalrivoTypeSerialize
    {
        /// <summary>
        /// ParsedOk reports the outcome of the last ParseBinaryStream, which reads count bytes from
        /// the reader.
        /// </summary>
        ParsedStatus Parsed { get; }
        bool ParsedOk { get; }
        void ParseBinaryStream(BinaryReader reader, int count);
        void ToBinaryStream(BinaryWriter writer);
    }
}
