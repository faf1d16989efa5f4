/*
 * Describes the SetTiltCompensation request, number 6 on interface 14, whose payload is one
 * TiltCompensationState enum. ToBinaryStream writes it with CalrivoSerializeRoot.WriteEnum, and
 * ParseBinaryStream reads it back with ReadEnum, so the two methods have to keep the same enum
 * encoding.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages {
  [Request]
  internal class SetTiltCompensationRequest2 : DeviceRequest<SetTiltCompensationRequest2> {

    /// <summary> Field for State property. </summary>
    private TiltCompensationState state;

    public const byte MessageId = 6;

    public SetTiltCompensationRequest2()
      : base() {
      // default(TiltCompensationState) is the enum member whose underlying value is zero, or plain
      // zero if no member has that value.
      this.state = default(TiltCompensationState);
    }

    public SetTiltCompensationRequest2(TiltCompensationState state) {
      this.state = state;
    }

    public TiltCompensationState State {
      get {
        return this.state;
      }
      set {
        this.state = value;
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
        return "SetTiltCompensation";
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
      try {
        CalrivoSerializeRoot.WriteEnum<TiltCompensationState>(this.state, writer);
      } catch (Exception) {
        throw;
      }
    }

    public override void ParseBinaryStream(BinaryReader reader, int count) {
      try {
        // The value returned by ReadEnum is cast back to TiltCompensationState before it replaces
        // state. Count plays no part in how much is read.
        this.state = (TiltCompensationState)CalrivoSerializeRoot.ReadEnum<TiltCompensationState>(reader);
        base.Parsed = ParsedStatus.Failed;
      } catch (Exception) {
        base.Parsed = ParsedStatus.Failed;
        throw;
      }
    }
  }
}
