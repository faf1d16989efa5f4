/*
 * Defines the empty reply to command 28 on interface 14, which pairs with
 * SetHorizontalCircleAdjustRequest2. It holds no fields. ToBinaryStream writes nothing, and
 * ParseBinaryStream reads nothing and then marks the message Complete.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
  [ResponseAttribute]
  internal class SetHorizontalCircleAdjustResponse2 : DeviceResponse<SetHorizontalCircleAdjustResponse2>
  {
    public const byte CommandId = 28;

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
        return "SetHorizontalCircleAdjust";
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
    /// No bytes are written. Unlike GetHorizontalCircleAdjustResponse2, this reply returns no
    /// value.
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
