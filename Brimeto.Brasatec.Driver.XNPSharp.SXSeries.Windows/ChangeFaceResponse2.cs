/*
 * Describes the reply to ChangeFace, with the same message number 9, name and interface 14 as
 * ChangeFaceRequest2. Its body is empty in both directions, so serialising writes no bytes and
 * parsing only flags the message as Complete.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages {
  [Response]
  internal class ChangeFaceResponse2 : DeviceResponse<ChangeFaceResponse2> {

    public const byte MessageId = 9;

    public ChangeFaceResponse2()
      : base() {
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
        return "ChangeFace";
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
    /// Writes nothing, so the serialised body of this response has length zero.
    /// </summary>
    public override void ToBinaryStream(BinaryWriter writer) {
    }

    /// <summary>
    /// There are no fields to read, so the reader is left where it was and count goes unused; any
    /// payload bytes stay unread by this method.
    /// </summary>
    public override void ParseBinaryStream(BinaryReader reader, int count) {
      try {
        base.Parsed = ParsedStatus.Complete;
      } catch (Exception) {
        base.Parsed = ParsedStatus.Failed;
        throw;
      }
    }
  }
}
