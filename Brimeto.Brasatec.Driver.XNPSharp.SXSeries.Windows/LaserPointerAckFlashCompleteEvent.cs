/*
 * Describes the LaserPointerAckFlashComplete event, number 20 on interface 14, which derives from
 * DeviceEventFromServer and carries no data. Unlike the request and response types here, it has no
 * DefaultTimeOut override.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages {
  [DeviceEvent]
  internal class LaserPointerAckFlashCompleteEvent : DeviceEventFromServer<LaserPointerAckFlashCompleteEvent> {

    public const byte MessageId = 20;

    public LaserPointerAckFlashCompleteEvent()
      : base() {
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
        return "LaserPointerAckFlashComplete";
      }
    }

    public override byte Func_InterfaceId {
      get {
        return 14;
      }
    }

    public override void ToBinaryStream(BinaryWriter writer) {
    }

    /// <summary>
    /// Receiving the event reads no bytes. The flag goes to Complete, or to Failed if that
    /// assignment throws, and the exception is rethrown unchanged.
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
