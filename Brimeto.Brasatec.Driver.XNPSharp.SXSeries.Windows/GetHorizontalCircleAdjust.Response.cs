/*
 * Defines the reply to command 29 on interface 14, which carries a single TD64 value.
 * ToBinaryStream writes that value through its DeviceValueType form, and ParseBinaryStream reads
 * it back with Globals.UnPack, so the payload holds exactly this one value in both directions.
 * ParseBinaryStream sets Parsed to Complete after a successful read, or to Failed before the error
 * propagates.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
  [ResponseAttribute]
  internal class GetHorizontalCircleAdjustResponse2 : DeviceResponse<GetHorizontalCircleAdjustResponse2>
  {
    /// <summary>
    /// This is the only payload field and the only state that the two stream methods touch.
    /// </summary>
    private TD64 haDeltaRadians;
    public const byte CommandId = 29;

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

    public GetHorizontalCircleAdjustResponse2()
    {
      this.haDeltaRadians = new TD64();
    }

    public GetHorizontalCircleAdjustResponse2(TD64 haDeltaRadians)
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
        Globals.UnPack<TD64>(reader, out this.haDeltaRadians);
        this.Parsed = ParsedStatus.Complete;
      }
      catch (Exception ex)
      {
        // Failed is recorded before the rethrow, so a caller that catches the exception can still
        // see that parsing did not finish.
        this.Parsed = ParsedStatus.Failed;
        throw;
      }
    }
  }
}
