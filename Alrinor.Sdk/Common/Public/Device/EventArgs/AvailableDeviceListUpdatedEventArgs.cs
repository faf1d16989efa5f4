using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;

namespace Alrinor.Sdk.Common.Public.Device.EventArgs
{
  /// <summary>
  /// Event arguments containing information about AvailableDeviceListUpdatedEvent
  /// </summary>
  [ComVisible(true)]
  public class AvailableDeviceListUpdatedEventArgs : System.EventArgs
  {
    /// <summary>
    /// Only code inside the library can create this; the sequence is held as passed, not copied.
    /// </summary>
    internal AvailableDeviceListUpdatedEventArgs(IEnumerable<IDeviceInfo> devices)
    {
      Devices = devices;
    }

    /// <summary>
    /// List of the discovered devices that is returned.
    /// </summary>
    public IEnumerable<IDeviceInfo> Devices { get; }
  }
}
