using System;
using System.Runtime.InteropServices;

namespace Alrinor.Sdk.Common.Public.Device.EventArgs
{
  /// <summary>
  /// Event arguments containing information about error in connection process
  /// </summary>
  [ComVisible(true)]
  public class ConnectionErrorEventArgs : System.EventArgs
  {
    /// <summary>
    /// Bool value indicating if an error would cause automatic disconnection
    /// </summary>
    public bool Critical { get; }

    /// <summary>
    /// Error message
    /// </summary>
    public string Message { get; }

    /// <summary>
    /// Exception thrown during operation
    /// </summary>
    public Exception Exception { get; }

    /// <summary>
    /// Exception defaults to null, so a handler must not assume it is set, even when Critical is
    /// true.
    /// </summary>
    internal ConnectionErrorEventArgs(bool critical, string message, Exception exception = null)
    {
      Critical = critical;
      Message = message;
      Exception = exception;
    }
  }
}
