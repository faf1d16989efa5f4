namespace AssemblyMetadata
{
    internal static class AssemblyInfoConstants
    {
        // Product
        internal const string Company = "Brimeto Inc.";
        internal const string Product = "Brimeto Precision SDK";
        internal const string Copyright = "Copyright (c) 2020, Brimeto Inc.";

        // File
        internal const string FileVersion = "2022.0.387.25086";
        internal const string InformationalVersion = "2022.0.387.25086";
    }
}
