/*
 * Keeps product identity strings as internal constants, so code in this assembly can use them even
 * in attribute arguments.
 */
using System;

namespace Metadata
{
    internal static class ProductInfo
    {
        internal const string Company = @"Brimeto Inc.";
        internal const string Product = @"Brimeto Precision SDK";
        internal const string Copyright = @"Copyright (c) 2020, Brimeto Inc.";
        /// <summary>
        /// Version and FileVersion currently hold the same string.
        /// </summary>
        internal const string Version = @"2022.0.387.25086";
        internal const string FileVersion = @"2022.0.387.25086";
    }
}
