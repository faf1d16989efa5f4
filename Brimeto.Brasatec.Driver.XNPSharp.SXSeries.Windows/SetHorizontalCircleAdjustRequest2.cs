/*
 * Defines the request for command 28 on interface 14, which carries one TD64 value. It uses the
 * same single-field layout that GetHorizontalCircleAdjustResponse2 uses for command 29.
 * ToBinaryStream writes the value through its DeviceValueType form, and ParseBinaryStream reads it
 * back with Globals.UnPack. Parsed becomes Complete on success, and becomes Failed before any
 * error is rethrown.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
  [RequestAttribute]
  internal class SetHorizontalCircleAdjustRequest2 : DeviceRequest<SetHorizontalCircleAdjustRequest2>
  {
    /// <summary>
    /// This is the only payload field. The no-argument constructor starts it from a new TD64, and
    /// the other constructor takes the caller's value without checks.
    /// </summary>
    private TD64 haDeltaRadians;
    public const byte CommandId = 28;

    public TD64 HaDeltaRadians
    {
      get
      {
        return this.haDeltaRadians;
      }
      set
      {
        this.haDeltaRadians = value;
      }
    }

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

    public SetHorizontalCircleAdjustRequest2()
    {
      this.haDeltaRadians = new TD64();
    }

    public SetHorizontalCircleAdjustRequest2(TD64 haDeltaRadians)
    {
      this.haDeltaRadians = haDeltaRadians;
    }

    public override void ToBinaryStream(BinaryWriter writer)
    {
      try
      {
        ((DeviceValueType) this.haDeltaRadians).ToBinaryStream(writer);
      }
      catch (Exception ex)
      {
        throw;
      }
    }

    public override void ParseBinaryStream(BinaryReader reader, int count)
    {
      try
      {
        // The out argument writes straight into the field, so a successful read replaces whatever
        // value the request held before.
        Globals.UnPack<TD64>(reader, out this.haDeltaRadians);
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
