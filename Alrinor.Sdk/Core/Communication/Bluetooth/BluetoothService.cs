using Alrinor.Sdk.Common.Internal.Communication;
using Alrinor.Sdk.Common.Public.Communication.Commands;

namespace Alrinor.Sdk.Core.Communication.Bluetooth
{
  /// <summary>
  /// Plain holder for a service or characteristic definition, with both values fixed when it is
  /// constructed.
  /// </summary>
  class BluetoothService : IBluetoothService
  {
    /// <summary>
    /// No checks are made here, so either argument may arrive as null.
    /// </summary>
    internal BluetoothService(
      string uuid,
      string name )
    {
      Uuid = uuid;
      Name = name;
    }
    
    /// <summary>
    /// Service or characteristic identifier, AKA UUID.
    /// </summary>
    public string Uuid { get; }

    /// <summary>
    /// When used as a service definition, this field holds the service name. 
    /// </summary>
    public string Name { get; }
  }
}
