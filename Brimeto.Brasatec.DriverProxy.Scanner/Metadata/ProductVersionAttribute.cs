using System;

namespace Metadata
{
	/// <summary>
	/// Specifies the version string of a managed assembly.
	/// </summary>
	[System.AttributeUsage(System.AttributeTargets.Assembly, AllowMultiple = false)]
	internal class ProductVersionAttribute : Attribute
	{
		/// <summary>
		/// Initializes a new instance of the <see cref="ProductVersionAttribute" /> class.
		/// </summary>
		/// <param name="version">String representation of the assembly version.
		/// </param>
		/// <exception cref="System.ArgumentNullException">If <paramref name="version">version</paramref> is <see langword="null"/>
		/// </exception>
		public ProductVersionAttribute( string version )
		{
			// A null version is rejected here, so Version is never null once the attribute is
			// built.
			if( version == null )
			{
				throw new ArgumentNullException( "version" );
			}

			this.Version = version;
		}

		/// <summary>
		/// Gets the version.
		/// </summary>
		/// <value>The version.</value>
		public string Version
		{
get;
// The private setter leaves the version fixed after construction.
private set;
		}
	}
}
