namespace Native;
using System;

/// <summary>
/// Class representing SDK version.
/// </summary>
[AttributeUsage(AttributeTargets.Assembly, AllowMultiple = false)]
internal class SdkVersionAttribute : Attribute
{
  /// <summary>
  /// SDK version.
  /// </summary>
  private string sdkVersion;

  /// <summary>
  /// Constructor of SDK version attribute.
  /// </summary>
  /// <param name="version"></param>
  /// <exception cref="ArgumentNullException"></exception>
  public SdkVersionAttribute(string version)
  {
    // Only null is rejected. An empty version string is accepted.
    if (version == null)
    {
      throw new ArgumentNullException("version");
    }

    this.Version = version;
  }

  /// <summary>
  /// SDK version.
  /// </summary>
  public string Version { get => this.sdkVersion; private set => this.sdkVersion = value; }
}
