using System.Collections.Generic;
using System.Linq;
using System.Runtime.InteropServices;
using Alrinor.Sdk.Common.Internal.Communication;
using Alrinor.Sdk.Common.Public.Communication.Commands;

namespace Alrinor.Sdk.Core.Communication.Bluetooth
{
  // Visibility is set to public so the internal services can be used by a bluetooth COM interface.
  [ComVisible( true )]
  public class BluetoothServices : IBluetoothServices
  {
    /// <summary>
    /// Characteristics are kept as given without copying or enumeration, so a lazy sequence is
    /// evaluated again on every read.
    /// </summary>
    internal BluetoothServices(
      IEnumerable<IBluetoothService> services,
      IEnumerable<IBluetoothCharacteristic> characteristics )
    {
      Characteristics = characteristics;
      // Service names become dictionary keys, so a duplicate name throws and a null name fails;
      // the first lookup must match the name exactly.
      Services = services.ToDictionary( service => service.Name );
    }

    public IEnumerable<IBluetoothCharacteristic> Characteristics { get; }

    public IDictionary<string, IBluetoothService> Services { get; }
  }
}
