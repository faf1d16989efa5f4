/*
 * Turns a native SSID into a string by decoding its first SSIDLength bytes as ASCII, where any
 * non-ASCII byte becomes a question mark.
 */
namespace Alrinor.Sdk.Communication.Extensions
{
    using System.Text;

    using SimpleWifi.Win32.Interop;

    internal static class Dot11SsidExtensions
    {
        #region Methods

        internal static string ToAsciiString(this Dot11Ssid dot11Ssid)
        {
            return Encoding.ASCII.GetString(dot11Ssid.SSID, 0, (int)dot11Ssid.SSIDLength);
        }

        #endregion
    }
}
