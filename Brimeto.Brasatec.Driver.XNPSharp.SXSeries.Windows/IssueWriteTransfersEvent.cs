/*
 * Carries a write-transfer notice sent by the server on interface 8 with function id 0x02. It
 * holds the same four TU32 fields as the read-transfer event. This class defines only parsing,
 * which reads the four fields in a fixed order into the backing fields.
 */
using System;
using Brimeto.Types.Devices;
using System.IO;
using Brimeto.Types;
using System.ComponentModel;

namespace DeviceMessages {
  #region Event 
  [DeviceEventAttribute]
  internal class IssueWriteTransfersEvent : DeviceEventFromServer<IssueWriteTransfersEvent> {
    #region Construction

    /// <summary>
    /// Initializes each field to a fresh TU32, so every getter returns a value before any parse.
    /// </summary>
    public IssueWriteTransfersEvent():base() {
      fOffsetLw = new Brimeto.Types.TU32();
      fOffsetHw = new Brimeto.Types.TU32();
      fPacketSize = new Brimeto.Types.TU32();
      fPacketsInTransfer = new Brimeto.Types.TU32();
    }

    public IssueWriteTransfersEvent(Brimeto.Types.TU32 offsetLw, Brimeto.Types.TU32 offsetHw, Brimeto.Types.TU32 packetSize, Brimeto.Types.TU32 packetsInTransfer) : base() {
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
    /// Shares interface 8 with IssueReadTransfers (0x01) and ReadTransfer (0x03). The id keeps the
    /// three apart.
    /// </summary>
    public const Byte IssueWriteFuncId = 0x02;
    public override Byte Func_Id {
      get {
        return IssueWriteFuncId;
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
        return ("IssueWriteTransfers");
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
    /// The count argument is unused. The fields are read in the order OffsetLw, OffsetHw,
    /// PacketSize, PacketsInTransfer, which must match the sender's layout.
    /// </summary>
    public override void ParseBinaryStream(BinaryReader reader, int count) {
      try {
        Brimeto.Types.Globals.UnPack( reader, out fOffsetLw );
        Brimeto.Types.Globals.UnPack( reader, out fOffsetHw );
        Brimeto.Types.Globals.UnPack( reader, out fPacketSize );
        Brimeto.Types.Globals.UnPack( reader, out fPacketsInTransfer );
        Parsed = ParsedStatus.Complete;
      }
      catch( Exception ) {
        // Fields read before the exception keep their new values. Parsed marks the whole message
        // as Failed, and the exception propagates unchanged.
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
