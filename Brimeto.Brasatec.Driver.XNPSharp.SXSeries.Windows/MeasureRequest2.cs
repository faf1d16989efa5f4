/*
 * Builds the Measure request, message 1 on interface 14, whose body is a MeasureMode followed by a
 * DistanceDeviation. Callers set Mode and StandardDeviation through the constructor or the
 * properties. ToBinaryStream then writes the enum through CalrivoSerializeRoot.WriteEnum and lets
 * the deviation object serialise itself. The order of these two writes is the wire layout, so a
 * reader has to take them in the same order.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages {
  [Request]
  internal class MeasureRequest2 : DeviceRequest<MeasureRequest2> {

    /// <summary> Field for Mode property. </summary>
    private MeasureMode mode;

    /// <summary> Field for StandardDeviation property. </summary>
    private DistanceDeviation standardDeviation;

    public const byte MessageId = 1;

    public MeasureRequest2()
      : base() {
      // The parameterless form uses the enum's default value and a freshly built
      // DistanceDeviation, so ToBinaryStream has an object to call even when nothing was set.
      this.mode = default(MeasureMode);
      this.standardDeviation = new DistanceDeviation();
    }

    public MeasureRequest2(MeasureMode mode, DistanceDeviation stdDev) {
      this.mode = mode;
      this.standardDeviation = stdDev;
    }

    public MeasureMode Mode {
      get {
        return this.mode;
      }
      set {
        this.mode = value;
      }
    }

    public DistanceDeviation StandardDeviation {
      get {
        return this.standardDeviation;
      }
      set {
        this.standardDeviation = value;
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
        return "Measure";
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
    /// The catch uses a bare throw, so the original stack trace of a failed write is kept.
    /// </summary>
    public override void ToBinaryStream(BinaryWriter writer) {
      try {
        CalrivoSerializeRoot.WriteEnum<MeasureMode>(this.mode, writer);
        this.standardDeviation.ToBinaryStream(writer);
      } catch (Exception) {
        throw;
      }
    }
  }
}
