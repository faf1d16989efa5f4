using System;
using System.Runtime.InteropServices;

namespace Alrinor.Sdk.Common.Public.Device
{
  /// <summary>
  /// Contains result of connection attempt
  /// </summary>
  [ComVisible(true)]
  public class ConnectionResult
  {
    /// <summary>
    /// Constructor for success
    /// </summary>
    /// <param name="deviceModel">Connected device model</param>
    internal ConnectionResult(string deviceModel)
    {
      // Success is marked only by this constructor, so DeviceModel is set only when Connected is
      // true.
      Connected = true;
      DeviceModel = deviceModel;
    }

    /// <summary>
    /// Constructor for failure
    /// </summary>
    /// <param name="exception"></param>
    internal ConnectionResult(Exception exception)
    {
      // Failure is marked only by this constructor, so Exception is set only when Connected is
      // false; DeviceModel stays null.
      Connected = false;
      Exception = exception;
    }

    /// <summary>
    /// if connection is successful
    /// </summary>
    public bool Connected { get; }

    /// <summary>
    /// Connected device model
    /// </summary>
    public string DeviceModel { get; }

    /// <summary>
    /// Returned error detail
    /// </summary>
    public Exception Exception { get; }
  }
}
