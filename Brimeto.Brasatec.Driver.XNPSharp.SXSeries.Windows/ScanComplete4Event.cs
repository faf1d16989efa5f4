/*
 * Describes the ScanComplete4 event, number 19 on interface 14, holding a file count, a
 * TrunnionSightingValue for the tilt angle difference and a ScanCompletionStatus.
 * ParseBinaryStream fills those fields from a BinaryReader in that order. It uses Globals.UnPack
 * for the two composite values and CalrivoSerializeRoot.ReadEnum for the status, and sets Parsed
 * only once all three reads have returned.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages {
  [DeviceEvent]
  internal class ScanComplete4Event : DeviceEventFromServer<ScanComplete4Event> {

    /// <summary> Field for FileCount property. </summary>
    private Brimeto.Types.TU32 fileCount;

    /// <summary> Field for TiltAnglesDifference property. </summary>
    private TrunnionSightingValue tiltAnglesDifference;

    /// <summary> Field for ScanCompletionStatus property. </summary>
    private ScanCompletionStatus scanCompletionStatus;

    public const byte MessageId = 19;

    public ScanComplete4Event()
      : base() {
      // Same defaults as ScanComplete3Event minus the tilt status, so properties read before
      // parsing return these values.
      this.fileCount = new Brimeto.Types.TU32();
      this.tiltAnglesDifference = new TrunnionSightingValue();
      this.scanCompletionStatus = ScanCompletionStatus.a;
    }

    public ScanComplete4Event(Brimeto.Types.TU32 fileCount, TrunnionSightingValue tiltAnglesDifference, ScanCompletionStatus scanCompletionStatus) {
      this.fileCount = fileCount;
      this.tiltAnglesDifference = tiltAnglesDifference;
      this.scanCompletionStatus = scanCompletionStatus;
    }

    public Brimeto.Types.TU32 FileCount {
      get {
        return this.fileCount;
      }
      set {
        this.fileCount = value;
      }
    }

    public TrunnionSightingValue TiltAnglesDifference {
      get {
        return this.tiltAnglesDifference;
      }
      set {
        this.tiltAnglesDifference = value;
      }
    }

    public ScanCompletionStatus ScanCompletionStatus {
      get {
        return this.scanCompletionStatus;
      }
      set {
        this.scanCompletionStatus = value;
      }
    }

    public override byte Func_Id {
      get {
        return MessageId;
      }
    }

    [DefaultValue(false)]
    public override bool IsInternal {
      get {
        return false;
      }
    }

    public override string Func_Name {
      get {
        return "ScanComplete4";
      }
    }

    public override byte Func_InterfaceId {
      get {
        return 14;
      }
    }

    /// <summary>
    /// Reads a fixed layout and does not consult count. If any read throws, fields already unpacked
    /// keep their new values, Parsed is set to Failed and the exception is rethrown. For example, a
    /// failure in the enum read leaves fileCount and tiltAnglesDifference already updated.
    /// </summary>
    public override void ParseBinaryStream(BinaryReader reader, int count) {
      try {
        Globals.UnPack(reader, out this.fileCount);
        Globals.UnPack(reader, out this.tiltAnglesDifference);
        this.scanCompletionStatus = (ScanCompletionStatus)CalrivoSerializeRoot.ReadEnum<ScanCompletionStatus>(reader);
        base.Parsed = ParsedStatus.Complete;
      } catch (Exception) {
        base.Parsed = ParsedStatus.Failed;
        throw;
      }
    }
  }
}
