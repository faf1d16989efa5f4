/*
 * Opens an embedded resource from the assembly that defines TSource. It picks the first manifest
 * name that ends with the given file name, ignoring case under the current culture.
 */
using System;
using System.Linq;
using System.IO;
using System.Reflection;

namespace IXRITRA.Funktionen
{
	public class Resource
	{

		/// <summary>
		/// liest eine eingebettete Ressource, deren Name auf embeddedFileName endet, als Stream
		/// </summary>

		public static Stream ReadManifestData<TSource>(string embeddedFileName) where TSource : class
		{

			
						
			var assembly = typeof(TSource).GetTypeInfo().Assembly;
			// First throws InvalidOperationException when no name matches; if several names end
			// the same way, the first one listed wins.
			string resourcePath = assembly.GetManifestResourceNames()
										  .First(s => s.EndsWith(embeddedFileName, StringComparison.CurrentCultureIgnoreCase));

			Stream stream = assembly.GetManifestResourceStream(resourcePath);
			if (stream == null)
			{
				throw new InvalidOperationException("Could not load manifest resource stream.");
			}
			return stream;
		}
	}
}
