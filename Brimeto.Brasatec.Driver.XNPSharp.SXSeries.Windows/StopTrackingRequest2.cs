/*
 * Describes the StopTracking request, number 4 on interface 14, which carries no data:
 * ToBinaryStream writes nothing, and ParseBinaryStream marks the message Complete without reading.
 * It pairs with StopTrackingResponse2 by the same number and name.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages {
  [Request]
  internal class StopTrackingRequest2 : DeviceRequest<StopTrackingRequest2> {

    public const byte MessageId = 4;

    public StopTrackingRequest2()
      : base() {
    }

    [DefaultValue(false)]
    public override bool IsInternal {
      get {
        return false;
      }
    }

    public override byte Func_Id {
      get {
        return MessageId;
      }
    }

    public override string Func_Name {
      get {
        return "StopTracking";
      }
    }

    public override byte Func_InterfaceId {
      get {
        return 14;
      }
    }

    public override TU16 DefaultTimeOut {
      get {
        return (TU16)0;
      }
    }

    public override void ToBinaryStream(BinaryWriter writer) {
    }

    /// <summary>
    /// Count and the reader are left unused. Failed is set and the exception rethrown only if
    /// assigning Complete throws.
    /// </summary>
    public override void ParseBinaryStream(BinaryReader reader, int count) {
      try {
        base.Parsed = ParsedStatus.Complete;
      } catch (Exception) {
        base.Parsed = ParsedStatus.Failed;
        throw;
      }
    }
  }
}
