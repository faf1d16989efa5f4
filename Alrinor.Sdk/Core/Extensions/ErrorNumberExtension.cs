/*
 * Pads keys that parse as an int to five digits ("42" becomes "00042"); other keys come back
 * unchanged.
 */
using System.Runtime.InteropServices;

namespace Alrinor.Sdk.Core.Extensions
{
    [ComVisible(true)]
    public static class ErrorNumberExtension
    {
        public static string ToErrorKey(this string key)
        {
            int num;
            var result = int.TryParse(key, out num) ? num.ToString("D" + 5) : key;
            return result;
        }

    }
}
