/*
 * Declares an assembly-level attribute carrying a build version string, plus constant metadata
 * strings for the assembly.
 */
using System;

namespace AssemblyInfo
{
  /// <summary>
  /// Only one instance can be applied per assembly.
  /// </summary>
  [AttributeUsage( AttributeTargets.Assembly, AllowMultiple = false )]
  internal class BuildVersionAttribute : Attribute
  {
    public BuildVersionAttribute(string version)
    {
      // Null is rejected, so Version is never null, though an empty string passes.
      if ( version == null )
      {
        throw new ArgumentNullException("version");
      }

      Version = version;
    }

    public string Version { get; private set; }
  }

  internal static class BuildInfo
  {
    internal const string Company = "Brimeto Inc.";

    internal const string Product = "Brimeto Precision SDK";

    internal const string Copyright = "Copyright (c) 2020, Brimeto Inc.";

    internal const string Version = "2022.0.387.25086";

    internal const string FileVersion = "2022.0.387.25086";
  }
}
