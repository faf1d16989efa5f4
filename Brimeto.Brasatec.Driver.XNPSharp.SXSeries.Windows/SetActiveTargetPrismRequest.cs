/*
 * Describes the SetActiveTargetPrism request, number 12 on interface 14, whose only payload is a
 * LockModeValue held as PrismTarget. ToBinaryStream lets that value serialise itself, and
 * ParseBinaryStream reads it back with Globals.UnPack, so both directions share one layout. Its
 * DefaultTimeOut is 5, matching SetActiveTargetPrismResponse, where the other request and response
 * types here return 0.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages {
  [Request]
  internal class SetActiveTargetPrismRequest : DeviceRequest<SetActiveTargetPrismRequest> {

    /// <summary> Field for PrismTarget property. </summary>
    private LockModeValue prismTarget;

    public const byte MessageId = 12;

    public SetActiveTargetPrismRequest()
      : base() {
      // Starts with a new LockModeValue so ToBinaryStream has a value to write before PrismTarget
      // is set.
      this.prismTarget = new LockModeValue();
    }

    public SetActiveTargetPrismRequest(LockModeValue prismTarget) {
      this.prismTarget = prismTarget;
    }

    public LockModeValue PrismTarget {
      get {
        return this.prismTarget;
      }
      set {
        this.prismTarget = value;
      }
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
      try {
        this.prismTarget.ToBinaryStream(writer);
      } catch (Exception) {
        throw;
      }
    }

    /// <summary>
    /// Reads the single value and only then flags Complete. If the read fails, Parsed is set to
    /// Failed and the exception propagates.
    /// </summary>
    public override void ParseBinaryStream(BinaryReader reader, int count) {
      try {
        Globals.UnPack(reader, out this.prismTarget);
        base.Parsed = ParsedStatus.Complete;
      } catch (Exception) {
        base.Parsed = ParsedStatus.Failed;
        throw;
      }
    }
  }
}
