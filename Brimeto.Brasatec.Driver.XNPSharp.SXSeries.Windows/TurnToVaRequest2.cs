/*
 * Defines the request for command 25 on interface 14, which carries two TD64 values, vAngle and
 * accuracy. Both stream methods handle them in that order, so the order is the payload layout and
 * must stay the same on both sides. ParseBinaryStream sets Parsed to Complete after both reads,
 * and to Failed if either read throws.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
  [RequestAttribute]
  internal class TurnToVaRequest2 : DeviceRequest<TurnToVaRequest2>
  {
    /// <summary>
    /// vAngle comes before accuracy in the payload. Both fields share a type, so swapping them in
    /// one stream method but not the other would exchange their values with no error raised.
    /// </summary>
    private TD64 vAngle;
    private TD64 accuracy;
    public const byte CommandId = 25;

    public TD64 VAngle
    {
      get
      {
        return this.vAngle;
      }
      set
      {
        this.vAngle = value;
      }
    }

    public TD64 Accuracy
    {
      get
      {
        return this.accuracy;
      }
      set
      {
        this.accuracy = value;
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
        return "TurnToVa";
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
    /// Both fields start from new TD64 instances, so the request can be written before either
    /// property is set.
    /// </summary>
    public TurnToVaRequest2()
    {
      this.vAngle = new TD64();
      this.accuracy = new TD64();
    }

    /// <summary>
    /// Stores both arguments as given, with no range or consistency check between them.
    /// </summary>
    public TurnToVaRequest2(TD64 vAngle, TD64 accuracy)
    {
      this.vAngle = vAngle;
      this.accuracy = accuracy;
    }

    public override void ToBinaryStream(BinaryWriter writer)
    {
      try
      {
        ((DeviceValueType) this.vAngle).ToBinaryStream(writer);
        ((DeviceValueType) this.accuracy).ToBinaryStream(writer);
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
        Globals.UnPack<TD64>(reader, out this.vAngle);
        // If this second read throws, vAngle already holds the value unpacked from the stream
        // while Parsed becomes Failed.
        Globals.UnPack<TD64>(reader, out this.accuracy);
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
