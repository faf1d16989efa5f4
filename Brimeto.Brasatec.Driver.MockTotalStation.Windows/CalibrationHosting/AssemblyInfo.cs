namespace CalibrationHosting
{
    internal static class AssemblyInfo
    {
        internal const string Company = "Brimeto Inc.";
        internal const string Product = "Brimeto Precision SDK";
        internal const string Copyright = "Copyright (c) 2020, Brimeto Inc.";
        internal const string FileVersion = "2022.0.387.25086";
        internal const string ProductVersion = "2022.0.387.25086";
    }
}
