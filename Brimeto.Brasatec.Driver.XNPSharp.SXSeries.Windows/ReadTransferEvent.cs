/*
 * Carries one packet of a read transfer, sent by the server on interface 8 with function id 0x03.
 * It holds a packet number, OffsetLw, OffsetHw and a TBlob buffer. This class defines only
 * serialization, which writes the values in that fixed order.
 */
using System;
using Brimeto.Types.Devices;
using System.IO;
using Brimeto.Types;
using System.ComponentModel;

namespace DeviceMessages {
  #region Event 
  [DeviceEventAttribute]
  internal class ReadTransferEvent : DeviceEventFromServer<ReadTransferEvent> {
    #region Construction

    /// <summary>
    /// Starts with zero-valued numbers and an empty TBlob, so a default event serializes without a
    /// null field.
    /// </summary>
    public ReadTransferEvent() : base() {
      fPacketNumber = new Brimeto.Types.TU32();
      fOffsetLw = new Brimeto.Types.TU32();
      fOffsetHw = new Brimeto.Types.TU32();
      fBuffer = new Brimeto.Types.TBlob();
    }

    /// <summary>
    /// Stores the buffer instance that is passed in. Later changes to that blob show up in this
    /// event.
    /// </summary>
    public ReadTransferEvent(Brimeto.Types.TU32 packetNumber, Brimeto.Types.TU32 offsetLw, Brimeto.Types.TU32 offsetHw, Brimeto.Types.TBlob buffer) : base() {
      fPacketNumber = packetNumber;
      fOffsetLw = offsetLw;
      fOffsetHw = offsetHw;
      fBuffer = buffer;
    }

    #endregion

    #region Public

    public Brimeto.Types.TU32 PacketNumber {
      get {
        return fPacketNumber;
      }
      set {
        fPacketNumber = value;
      }
    }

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

    public Brimeto.Types.TBlob Buffer {
      get {
        return fBuffer;
      }
      set {
        fBuffer = value;
      }
    }

    #region DeviceMessage 

    /// <summary>
    /// Shares interface 8 with the two issue-transfer events, which use ids 0x01 and 0x02.
    /// </summary>
    public const Byte ReadTransferFuncId = 0x03;
    public override Byte Func_Id {
      get {
        return ReadTransferFuncId;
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
        return ("ReadTransfer");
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
    /// Writes the packet number, then both offsets, then the buffer last. A receiver must read them
    /// in this same order.
    /// </summary>
    public override void ToBinaryStream( BinaryWriter writer ) {
      try {
        fPacketNumber.ToBinaryStream( writer );
        fOffsetLw.ToBinaryStream( writer );
        fOffsetHw.ToBinaryStream( writer );
        fBuffer.ToBinaryStream( writer );

      } catch( Exception ) {
        throw;
      }
    }

    #endregion

    #region Private

    Brimeto.Types.TU32 fPacketNumber;
    Brimeto.Types.TU32 fOffsetLw;
    Brimeto.Types.TU32 fOffsetHw;
    Brimeto.Types.TBlob fBuffer;

    #endregion

  }
  #endregion
}
