/*
 * Removes carriage returns, line feeds and tabs, then trims the ends. "a\r\nb\t c " becomes "ab
 * c". Null or empty input is returned unchanged.
 */
using System.Text.RegularExpressions;

namespace Alrinor.Sdk.Core.Extensions
{
    internal static class StringExtension
    {
        internal static string RemoveWhiteChars(this string value)
        {
            var result = string.IsNullOrEmpty(value)
                ? value
                : string.Join(string.Empty, Regex.Split(value, @"(?:\r\n|\n|\r|\t)")).Trim();
            return result;
        }
    }
}
