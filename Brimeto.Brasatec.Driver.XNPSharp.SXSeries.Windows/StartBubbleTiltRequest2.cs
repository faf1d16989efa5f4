/*
 * Defines the request for command 30 on interface 14, which sends no payload. Both stream methods
 * move no bytes, and parsing only sets Parsed to Complete. StopBubbleTiltRequest2 has the same
 * shape, so the two requests differ only in Func_Id and Func_Name.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
  [RequestAttribute]
  internal class StartBubbleTiltRequest2 : DeviceRequest<StartBubbleTiltRequest2>
  {
    public const byte CommandId = 30;

    [DefaultValue(false)]
    public override bool IsInternal
    {
      get
      {
        return false;
      }
    }

    public override byte Func_Id
    {
      get
      {
        return CommandId;
      }
    }

    public override string Func_Name
    {
      get
      {
        return "StartBubbleTilt";
      }
    }

    public override byte Func_InterfaceId
    {
      get
      {
        return 14;
      }
    }

    public override TU16 DefaultTimeOut
    {
      get
      {
        return (TU16) (ushort) 0;
      }
    }

    /// <summary>
    /// There is nothing to set here, since the message has no fields. An instance is ready to send
    /// as soon as it is built.
    /// </summary>
    public StartBubbleTiltRequest2()
    {
    }

    /// <summary>
    /// No payload bytes are written.
    /// </summary>
    public override void ToBinaryStream(BinaryWriter writer)
    {
    }

    public override void ParseBinaryStream(BinaryReader reader, int count)
    {
      try
      {
        this.Parsed = ParsedStatus.Complete;
      }
      catch (Exception ex)
      {
        this.Parsed = ParsedStatus.Failed;
        throw;
      }
    }
  }
}
