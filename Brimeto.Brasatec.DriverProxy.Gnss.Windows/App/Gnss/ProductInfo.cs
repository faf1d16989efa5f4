/*
 * Product metadata kept as internal compile-time string constants.
 */
namespace App.Gnss
{
    using System;
    
    internal static class ProductInfo
    {
        internal const string Company = "Brimeto Inc.";
        internal const string ProductName = "Brimeto Precision SDK";
        internal const string Copyright = "Copyright (c) 2020, Brimeto Inc.";
        /// <summary>
        /// Version and InformationalVersion hold identical text but are separate constants, so
        /// editing one leaves the other unchanged.
        /// </summary>
        internal const string Version = "2022.0.387.25086";
        internal const string InformationalVersion = "2022.0.387.25086";
    }
}
