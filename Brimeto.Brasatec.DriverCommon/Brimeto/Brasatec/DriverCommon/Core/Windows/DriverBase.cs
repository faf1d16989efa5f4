/*
 * Adds the native library folder for the current process architecture, which sits beside the
 * derived driver's assembly, to this process's Path. This is done when any Windows driver is
 * constructed, so native DLLs placed there can be found by file name.
 */
using System;
using System.IO;
using System.Linq;
using System.Reflection;
using Brimeto.Brasatec.DriverCommon;

namespace Brimeto.Brasatec.DriverCommon.Core.Windows
{
  /// <summary>
  /// Class representing a Windows-specific driver.
  /// </summary>
  public abstract class DriverBase : Brimeto.Brasatec.DriverCommon.DriverBase
  {
    /// <summary>
    /// Platform check.
    /// </summary>
    private static readonly bool _isX64 = IntPtr.Size == 8;

    /// <summary>
    /// Constructor for Windows-specific driver.
    /// </summary>
    /// <param name="license"></param>
    protected DriverBase(IApplicationLicense license) : base(license)
    {
        var driverPath = Path.GetDirectoryName(Assembly.GetAssembly(this.GetType()).Location);
      var environmentPath = Environment.GetEnvironmentVariable("Path");

      if (driverPath != null)
      {
        // Uses x64 when pointers are 8 bytes and x86 otherwise, so a 64-bit process gets the
        // driver folder plus x64.
        var driverPathArchitecture = Path.Combine(driverPath, (_isX64 ? "x64" : "x86"));

        // The substring check stops the folder from being appended again when several drivers are
        // constructed; only the process-level variable changes.
        if (environmentPath == null || !environmentPath.Contains(driverPathArchitecture))
                  Environment.SetEnvironmentVariable("Path", environmentPath + ";" + driverPathArchitecture, EnvironmentVariableTarget.Process);
      }
    }
  }
}
