using System;
using System.Runtime.InteropServices;
using Alrinor.Sdk.Common.Public.Enums;

namespace Alrinor.Sdk.Common.Public.Device.EventArgs
{
  /// <summary>
  /// Event arguments containing information about change of valid connection state
  /// </summary>
  [ComVisible(true)]
  public class ConnectionStateChangedEventArgs : System.EventArgs
  {
    /// <summary>
    /// Current connection state
    /// </summary>
    public ConnectionState ConnectionState { get; }

    /// <summary>
    /// The constructor is public, so code outside the library can raise this event too.
    /// </summary>
    public ConnectionStateChangedEventArgs(ConnectionState connectionState)
    {
      ConnectionState = connectionState;
    }
  }
}
