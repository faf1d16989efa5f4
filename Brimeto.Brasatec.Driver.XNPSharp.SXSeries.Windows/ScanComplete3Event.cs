/*
 * Describes the ScanComplete3 event, number 18 on interface 14. It carries a file count, a
 * TrunnionSightingValue for the tilt angle difference, a TiltAnglesStatus and a
 * ScanCompletionStatus. Values come in through the four-argument constructor or the properties.
 * ToBinaryStream writes them in that fixed order: the two composite values serialise themselves,
 * and the two enums go through CalrivoSerializeRoot.WriteEnum. ScanComplete4Event has the same
 * layout minus the TiltAnglesStatus, so the two events do not share one byte layout.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages {
  [DeviceEvent]
  internal class ScanComplete3Event : DeviceEventFromServer<ScanComplete3Event> {

    /// <summary> Field for FileCount property. </summary>
    private Brimeto.Types.TU32 fileCount;

    /// <summary> Field for TiltAnglesDifference property. </summary>
    private TrunnionSightingValue tiltAnglesDifference;

    /// <summary> Field for TiltAnglesDifferenceStatus property. </summary>
    private TiltAnglesStatus tiltAnglesDifferenceStatus;

    /// <summary> Field for ScanCompletionStatus property. </summary>
    private ScanCompletionStatus scanCompletionStatus;

    public const byte MessageId = 18;

    public ScanComplete3Event()
      : base() {
      // The defaults are a fresh TU32, a fresh TrunnionSightingValue and member a of both status
      // enums, so serialising an unset event still has four values to write.
      this.fileCount = new Brimeto.Types.TU32();
      this.tiltAnglesDifference = new TrunnionSightingValue();
      this.tiltAnglesDifferenceStatus = TiltAnglesStatus.a;
      this.scanCompletionStatus = ScanCompletionStatus.a;
    }

    /// <summary>
    /// Assigns all four fields directly, in the same order they are written on the wire.
    /// </summary>
    public ScanComplete3Event(Brimeto.Types.TU32 fileCount, TrunnionSightingValue tiltAnglesDifference, TiltAnglesStatus tiltAnglesDifferenceStatus, ScanCompletionStatus scanCompletionStatus) {
      this.fileCount = fileCount;
      this.tiltAnglesDifference = tiltAnglesDifference;
      this.tiltAnglesDifferenceStatus = tiltAnglesDifferenceStatus;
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

    public TiltAnglesStatus TiltAnglesDifferenceStatus {
      get {
        return this.tiltAnglesDifferenceStatus;
      }
      set {
        this.tiltAnglesDifferenceStatus = value;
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
        return "ScanComplete3";
      }
    }

    public override byte Func_InterfaceId {
      get {
        return 14;
      }
    }

    /// <summary>
    /// Writes fileCount, then tiltAnglesDifference, then the two enums. Reordering or dropping a
    /// call changes the byte layout that a reader of this event expects, for example shifting
    /// ScanCompletionStatus into the TiltAnglesStatus slot.
    /// </summary>
    public override void ToBinaryStream(BinaryWriter writer) {
      try {
        this.fileCount.ToBinaryStream(writer);
        this.tiltAnglesDifference.ToBinaryStream(writer);
        CalrivoSerializeRoot.WriteEnum<TiltAnglesStatus>(this.tiltAnglesDifferenceStatus, writer);
        CalrivoSerializeRoot.WriteEnum<ScanCompletionStatus>(this.scanCompletionStatus, writer);
      } catch (Exception) {
        throw;
      }
    }
  }
}
