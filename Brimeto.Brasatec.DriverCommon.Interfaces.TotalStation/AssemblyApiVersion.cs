using System;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation
{
	/// <summary>
	/// Attribute to assign version to assembly.
	/// </summary>
	[AttributeUsage(AttributeTargets.Assembly, AllowMultiple = false)]
	internal class AssemblyApiVersion : Attribute
	{
		private string mApiVersion;

		/// <summary>
		/// Constructor for AssemblyApiVersion.
		/// </summary>
		/// <param name="version">version of the assembly.</param>
		public AssemblyApiVersion(string version)
		{
			// A null version is rejected here, so ApiVersion is never null once the attribute is
			// built.
			if (version == null)
			{
				throw new ArgumentNullException("version");
			}
			this.ApiVersion = version;
		}

		/// <summary>
		/// Gets the version of the assembly.
		/// </summary>
		public string ApiVersion
		{
		    get => this.mApiVersion;
		    // The setter is private, so the version cannot change after construction.
		    private set => this.mApiVersion = value;
		}
	}
}
