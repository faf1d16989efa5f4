/*
 * Describes the reply to SetActiveTargetPrism, sharing number 12, interface 14 and the
 * DefaultTimeOut of 5 with its request. Its body is empty: nothing is written, and parsing only
 * marks the message Complete.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages {
  [Response]
  internal class SetActiveTargetPrismResponse : DeviceResponse<SetActiveTargetPrismResponse> {

    public const byte MessageId = 12;

    public SetActiveTargetPrismResponse()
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
        return "SetActiveTargetPrism";
      }
    }

    public override byte Func_InterfaceId {
      get {
        return 14;
      }
    }

    public override TU16 DefaultTimeOut {
      get {
        return (TU16)5;
      }
    }

    public override void ToBinaryStream(BinaryWriter writer) {
    }

    /// <summary>
    /// No bytes are read and count is not used. Failed is set and the exception rethrown only if
    /// the Complete assignment itself throws.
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
