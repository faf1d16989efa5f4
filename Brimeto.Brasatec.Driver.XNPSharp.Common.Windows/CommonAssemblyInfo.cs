using System;

internal static class CommonAssemblyInfo
{
    internal const string Company = "Brimeto Inc.";
    internal const string Product = "Brimeto Precision SDK";
    internal const string Copyright = "Copyright (c) 2020, Brimeto Inc.";
    internal const string Version = "2022.0.387.25086";
    internal const string FileVersion = "2022.0.387.25086";
}
