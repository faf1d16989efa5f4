namespace Markers
{
    static class ProductInfo
    {
        internal const string CompanyName = "Brimeto Inc.";
        internal const string ProductName = "Brimeto Precision SDK";
        internal const string CopyrightNotice = "Copyright (c) 2020, Brimeto Inc.";

        /// <summary>
        /// Const values are copied into callers at compile time, so callers must be rebuilt after
        /// changes.
        /// </summary>
        internal const string ProductVersion = "2022.0.387.25086";
        internal const string FileVersion = "2022.0.387.25086";
    }
}
