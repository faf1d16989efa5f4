namespace Alrinor.Sdk.Common.Internal.Extensions
{
    using System;
    using System.Net;
    using System.Text;

    internal static class ByteArrayExtensions
    {
        internal static string ToUtf8String(this byte[] data)
        {
            return Encoding.UTF8.GetString(data);
        }

        internal static byte[] GetUtf8Bytes(this string text)
        {
            return Encoding.UTF8.GetBytes(text);
        }

        /// <summary>
        /// Index of the last byte of the first line terminator (CR LF or LF); without a terminator,
        /// the index of the last byte.
        /// </summary>
        internal static int FindTerminatorIndex(this byte[] data)
        {
            var index = Array.IndexOf(data, (byte)'\n');
            return index >= 0 ? index : data.Length - 1;
        }

        /// <summary>
        /// The bytes of an IPv4 address given as dotted text.
        /// </summary>
        internal static byte[] ToIpAddressBytes(this string ipAddress)
        {
            return IPAddress.Parse(ipAddress.Trim()).GetAddressBytes();
        }
    }
}
