/*
 * Defines the request for command 29 on interface 14, which carries no fields of its own.
 * ToBinaryStream writes nothing, and ParseBinaryStream reads nothing and only marks the message
 * Complete. GetHorizontalCircleAdjustResponse2 has the same id and name and carries the TD64 value
 * back.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
  [RequestAttribute]
  internal class GetHorizontalCircleAdjustRequest2 : DeviceRequest<GetHorizontalCircleAdjustRequest2>
  {
    public const byte CommandId = 29;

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
        return "GetHorizontalCircleAdjust";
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
    /// No bytes are added to the writer, because this request has nothing to encode.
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
