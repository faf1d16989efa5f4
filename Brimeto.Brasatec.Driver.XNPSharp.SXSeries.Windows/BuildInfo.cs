/*
 * Compile-time string constants for assembly metadata; AssemblyVersion and InformationalVersion
 * hold identical strings, so a change to one should be mirrored in the other.
 */
namespace DeviceMessages {
	internal static class BuildInfo {
		internal const string Company = "Brimeto Inc.";
		internal const string Product = "Brimeto Precision SDK";
		internal const string Copyright = "Copyright (c) 2020, Brimeto Inc.";
		internal const string AssemblyVersion = "2022.0.387.25086";
		internal const string InformationalVersion = "2022.0.387.25086";
	}
}
