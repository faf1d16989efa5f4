using System;
using System.Runtime.InteropServices;
using Alrinor.Sdk.Common.Internal.Discovery;

namespace Alrinor.Sdk.Common.Public.Device.EventArgs
{
  /// <summary>
  /// Event arguments containing the kind of interface and it's state. The Interface can be changed Via:
  /// GUI: -> Override Standard Setting: Wifi or Bluetooth must set to true
  /// SDK: <see cref="Alrinor.Sdk.Common.Public.Communication.IRemoteManagement.SetWiFiState(int, int, int)"/>
  /// or <see cref="Alrinor.Sdk.Common.Public.Communication.IRemoteManagement.SetBluetoothState(int)"/> respectively.  
  /// </summary>
  [ComVisible(true)]
  public class InterfaceStateChangedArgs : System.EventArgs
  {

    /// <summary>
    /// none, Bluetooth or Wifi
    /// </summary>
    public RadioKind RadioKind { get; }
    /// <summary>
    /// Inactive, RadioOn, ErrorHardwareFailure or ErrorFlightMode
    /// </summary>
    public RadioState RadioState { get; }

    /// <summary>
    /// Both values are stored as passed, with no check that the kind and state go together.
    /// </summary>
    public InterfaceStateChangedArgs(RadioKind radioKind, RadioState radioState)
    {
      RadioKind = radioKind;
      RadioState = radioState;
    }
  }
}
