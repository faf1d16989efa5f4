using System;
using System.Runtime.InteropServices;

namespace Alrinor.Sdk.Common.Public.Device.EventArgs
{
  /// <summary>
  /// Event arguments containing information about error in UDP connection process
  /// </summary>
  [ComVisible(true)]
  public class DeviceDiscoveryErrorEventArgs : System.EventArgs
  {
    internal DeviceDiscoveryErrorEventArgs(Exception exception)
    {
      // A null exception gives a null Message instead of throwing.
      Message = exception?.Message;
      Exception = exception;
    }

    /// <summary>
    /// Error message
    /// </summary>
    public string Message { get; }

    /// <summary>
    /// Exception thrown during operation
    /// </summary>
    public Exception Exception { get; }
  }
}
