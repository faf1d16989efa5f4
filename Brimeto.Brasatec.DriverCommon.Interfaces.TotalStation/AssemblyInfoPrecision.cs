namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation
{
	/// <summary>
	/// Assembly information constants.
	/// </summary>
	internal static class AssemblyInfoPrecision
	{
		/// <summary>
		/// Company name.
		/// </summary>
		internal const string assemblyCompany = "Brimeto Inc.";
		/// <summary>
		/// Project name.
		/// </summary>
		internal const string assemblyProductName = "Brimeto Precision SDK";
		/// <summary>
		/// Copyright.
		/// </summary>
		internal const string assemblyCopyright = "Copyright (c) 2020, Brimeto Inc.";
		/// <summary>
		/// Api version of the product.
		/// </summary>
		internal const string assemblyApiVersion = "2022.0.387.25086";
		/// <summary>
		/// Version of the product.
		/// </summary>
		internal const string assemblyVersion = "2022.0.387.25086";
	}
}
