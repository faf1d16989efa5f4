/*
 * Carries a read-transfer request sent by the client on interface 8 with function id 0x01. It
 * holds four TU32 values: OffsetLw, OffsetHw, PacketSize and PacketsInTransfer. ToBinaryStream and
 * ParseBinaryStream handle these values in the same fixed order, so the byte layout matches in
 * both directions.
 */
using System;
using System.IO;
using Brimeto.Types.Devices;
using System.ComponentModel;
using Brimeto.Types;

namespace DeviceMessages {
  #region Event 
  [ClientEventAttribute]
  internal class IssueReadTransfersEvent : DeviceEventFromClient<IssueReadTransfersEvent> {
    #region Construction

    /// <summary>
    /// Starts with a fresh TU32 in every field, so serializing a default event has a value to write
    /// for each one.
    /// </summary>
    public IssueReadTransfersEvent()
      : base() {
      fOffsetLw = new Brimeto.Types.TU32();
      fOffsetHw = new Brimeto.Types.TU32();
      fPacketSize = new Brimeto.Types.TU32();
      fPacketsInTransfer = new Brimeto.Types.TU32();
    }

    /// <summary>
    /// Keeps the passed instances as given, without copying or validating them.
    /// </summary>
    public IssueReadTransfersEvent(Brimeto.Types.TU32 offsetLw, Brimeto.Types.TU32 offsetHw, Brimeto.Types.TU32 packetSize, Brimeto.Types.TU32 packetsInTransfer) : base() {
      fOffsetLw = offsetLw;
      fOffsetHw = offsetHw;
      fPacketSize = packetSize;
      fPacketsInTransfer = packetsInTransfer;
    }

    #endregion

    #region Public

    public Brimeto.Types.TU32 OffsetLw {
      get {
        return fOffsetLw;
      }
      set {
        fOffsetLw = value;
      }
    }

    public Brimeto.Types.TU32 OffsetHw {
      get {
        return fOffsetHw;
      }
      set {
        fOffsetHw = value;
      }
    }

    public Brimeto.Types.TU32 PacketSize {
      get {
        return fPacketSize;
      }
      set {
        fPacketSize = value;
      }
    }

    public Brimeto.Types.TU32 PacketsInTransfer {
      get {
        return fPacketsInTransfer;
      }
      set {
        fPacketsInTransfer = value;
      }
    }

    #region DeviceMessage 

    /// <summary>
    /// Distinguishes this event from IssueWriteTransfers (0x02) and ReadTransfer (0x03), which
    /// share interface 8.
    /// </summary>
    public const Byte IssueReadFuncId = 0x01;
    public override Byte Func_Id {
      get {
        return IssueReadFuncId;
      }
    }

    [DefaultValue(false)]
    public override bool IsInternal {
      get {
        return false;
      }
    }

    public override String Func_Name {
      get {
        return ("IssueReadTransfers");
      }
    }

    public override byte Func_InterfaceId {
      get {
        return 8;
      }
    }
    #endregion

    #endregion

    #region Serialization

    /// <summary>
    /// The write order is OffsetLw, OffsetHw, PacketSize, PacketsInTransfer. ParseBinaryStream must
    /// read in exactly this order.
    /// </summary>
    public override void ToBinaryStream( BinaryWriter writer ) {
      try {
        fOffsetLw.ToBinaryStream( writer );
        fOffsetHw.ToBinaryStream( writer );
        fPacketSize.ToBinaryStream( writer );
        fPacketsInTransfer.ToBinaryStream( writer );

      } catch( Exception ) {
        throw;
      }
    }

    /// <summary>
    /// The count argument is ignored. Each UnPack reads one TU32 in the same order ToBinaryStream
    /// writes them.
    /// </summary>
    public override void ParseBinaryStream( BinaryReader reader, Int32 count ) {
      try {
        Brimeto.Types.Globals.UnPack( reader, out fOffsetLw );
        Brimeto.Types.Globals.UnPack( reader, out fOffsetHw );
        Brimeto.Types.Globals.UnPack( reader, out fPacketSize );
        Brimeto.Types.Globals.UnPack( reader, out fPacketsInTransfer );
        Parsed = ParsedStatus.Complete;
      } catch( Exception ) {
        // A read that throws partway leaves the earlier fields already replaced, so Parsed is set
        // to Failed before the rethrow.
        Parsed = ParsedStatus.Failed;
        throw;
      }
    }

    #endregion

    #region Private

    Brimeto.Types.TU32 fOffsetLw;
    Brimeto.Types.TU32 fOffsetHw;
    Brimeto.Types.TU32 fPacketSize;
    Brimeto.Types.TU32 fPacketsInTransfer;

    #endregion
  }
  #endregion

}
