/*
 * Maps the device's "undefined" sentinel (-9999) to null for numbers, strings and measured values,
 * so callers get a missing value instead of a fake reading. Numbers are compared against the
 * sentinel with a 0.001 tolerance. Strings count as missing when they equal the sentinel text or
 * are null, empty or whitespace.
 */
using Alrinor.Sdk.Common.Public.Communication.Response.Measure;
using System;

namespace Alrinor.Sdk.Core.Extensions
{
    internal static class FilterNullExtension
    {
        private const string ErrorUndefinedValueFlag = "-9999";

        internal static float? FilterNull(this float value)
        {
            // 12.5f is kept as 12.5, while -9999f becomes null.
            var filterValue = Math.Abs(value - Convert.ToSingle(ErrorUndefinedValueFlag)) < 0.001 ? (float?)null : value;
            return filterValue;
        }
        internal static short? FilterNull(this short value)
        {
            // A short converts exactly to float, so in practice only -9999 itself gives null.
            var filterValue = Math.Abs(value - Convert.ToSingle(ErrorUndefinedValueFlag)) < 0.001 ? (short?)null : value;
            return filterValue;
        }
        internal static int? FilterNull(this int value)
        {
            var filterValue = Math.Abs(value - Convert.ToSingle(ErrorUndefinedValueFlag)) < 0.001 ? (int?)null : value;
            return filterValue;
        }

        internal static string FilterNull(this string value)
        {
            // " " and "-9999" both give null, and "abc" is returned as is.
            var filterValue = ErrorUndefinedValueFlag == value || string.IsNullOrWhiteSpace(value) ? null : value;
            return filterValue;
        }

        internal static T FilterNull<T>(this T value) where T : MeasuredValueBase
        {
            T filterValue;
            // A NaN OriginalValue is also treated as missing.
            if (Math.Abs(value.OriginalValue - Convert.ToSingle(ErrorUndefinedValueFlag)) < 0.001 ||
                double.IsNaN(value.OriginalValue))
            {
                filterValue = null;
            }
            else
            {
                filterValue = value;
            }
            return filterValue;
        }
    }
}
