/*
 * Builds the StartTracking request, number 3 on interface 14, whose body is two enums: an
 * OutputRate followed by a TrackingMode2. Both are set through the constructor or the properties
 * and written one after the other by CalrivoSerializeRoot.WriteEnum, so their order fixes the
 * layout on the wire.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages {
  [Request]
  internal class StartTrackingRequest2 : DeviceRequest<StartTrackingRequest2> {

    /// <summary> Field for OutputRate property. </summary>
    private OutputRate outputRate;

    /// <summary> Field for Mode property. </summary>
    private TrackingMode2 mode;

    public const byte MessageId = 3;

    public StartTrackingRequest2()
      : base() {
      // OutputRate falls back to its zero-valued default, while Mode is set explicitly to
      // TrackingMode2.a, so the two defaults follow different rules.
      this.outputRate = default(OutputRate);
      this.mode = TrackingMode2.a;
    }

    public StartTrackingRequest2(OutputRate outputRate, TrackingMode2 mode) {
      this.outputRate = outputRate;
      this.mode = mode;
    }

    public OutputRate OutputRate {
      get {
        return this.outputRate;
      }
      set {
        this.outputRate = value;
      }
    }

    public TrackingMode2 Mode {
      get {
        return this.mode;
      }
      set {
        this.mode = value;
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
        return "StartTracking";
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

    /// <summary>
    /// outputRate is written before mode. Swapping the two calls would make a receiver read each
    /// enum into the other's slot.
    /// </summary>
    public override void ToBinaryStream(BinaryWriter writer) {
      try {
        CalrivoSerializeRoot.WriteEnum<OutputRate>(this.outputRate, writer);
        CalrivoSerializeRoot.WriteEnum<TrackingMode2>(this.mode, writer);
      } catch (Exception) {
        throw;
      }
    }
  }
}
