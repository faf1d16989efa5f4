/*
 * Builds and reads the TurnTo request, number 8 on interface 14, whose body is three TD64 values:
 * accuracy, horizontal angle and vertical angle. ToBinaryStream lets each value serialise itself
 * in that order, and ParseBinaryStream reads them back with Globals.UnPack in the same order. A
 * message written by one method can therefore be parsed by the other as long as the two sequences
 * stay aligned.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages {
  [Request]
  internal class TurnToRequest2 : DeviceRequest<TurnToRequest2> {

    /// <summary> Field for Accuracy property. </summary>
    private Brimeto.Types.TD64 accuracy;

    /// <summary> Field for HorizontalAngle property. </summary>
    private Brimeto.Types.TD64 horizontalAngle;

    /// <summary> Field for VerticalAngle property. </summary>
    private Brimeto.Types.TD64 verticalAngle;

    public const byte MessageId = 8;

    public TurnToRequest2()
      : base() {
      // The accuracy and both angles start as new TD64 values, so serialising an unset request
      // still writes three values.
      this.accuracy = new Brimeto.Types.TD64();
      this.horizontalAngle = new Brimeto.Types.TD64();
      this.verticalAngle = new Brimeto.Types.TD64();
    }

    /// <summary>
    /// hAngle and vAngle fill HorizontalAngle and VerticalAngle. The argument order here, with
    /// accuracy first, matches the wire order.
    /// </summary>
    public TurnToRequest2(Brimeto.Types.TD64 accuracy, Brimeto.Types.TD64 hAngle, Brimeto.Types.TD64 vAngle) {
      this.accuracy = accuracy;
      this.horizontalAngle = hAngle;
      this.verticalAngle = vAngle;
    }

    public Brimeto.Types.TD64 Accuracy {
      get {
        return this.accuracy;
      }
      set {
        this.accuracy = value;
      }
    }

    public Brimeto.Types.TD64 HorizontalAngle {
      get {
        return this.horizontalAngle;
      }
      set {
        this.horizontalAngle = value;
      }
    }

    public Brimeto.Types.TD64 VerticalAngle {
      get {
        return this.verticalAngle;
      }
      set {
        this.verticalAngle = value;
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
        return "TurnTo";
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
        this.accuracy.ToBinaryStream(writer);
        this.horizontalAngle.ToBinaryStream(writer);
        this.verticalAngle.ToBinaryStream(writer);
      } catch (Exception) {
        throw;
      }
    }

    /// <summary>
    /// Takes a fixed three values regardless of count and sets Complete only after the third read.
    /// If, say, the vertical angle read throws, accuracy and horizontalAngle already hold the new
    /// values while Parsed is set to Failed.
    /// </summary>
    public override void ParseBinaryStream(BinaryReader reader, int count) {
      try {
        Globals.UnPack(reader, out this.accuracy);
        Globals.UnPack(reader, out this.horizontalAngle);
        Globals.UnPack(reader, out this.verticalAngle);
        base.Parsed = ParsedStatus.Complete;
      } catch (Exception) {
        base.Parsed = ParsedStatus.Failed;
        throw;
      }
    }
  }
}
