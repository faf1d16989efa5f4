/*
 * Defines the request for command 26 on interface 14, which carries a single
 * TiltCompensationState. The state is serialized with the CalrivoSerializeRoot enum helpers. A
 * request built with no argument sends TiltCompensationState.Off. ParseBinaryStream restores the
 * state from the reader and sets Parsed to Complete, or to Failed if the read throws.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
  [RequestAttribute]
  internal class SetSurePointRequest2 : DeviceRequest<SetSurePointRequest2>
  {
    /// <summary>
    /// This is the only payload field and the only state that both stream methods touch.
    /// </summary>
    private TiltCompensationState state;
    public const byte CommandId = 26;

    public TiltCompensationState State
    {
      get
      {
        return this.state;
      }
      set
      {
        this.state = value;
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
        return "SetSurePoint";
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
    /// Off is the default, so a request sent without setting State carries Off.
    /// </summary>
    public SetSurePointRequest2()
    {
      this.state = TiltCompensationState.Off;
    }

    public SetSurePointRequest2(TiltCompensationState state)
    {
      this.state = state;
    }

    /// <summary>
    /// The enum is written through CalrivoSerializeRoot.WriteEnum, and ReadEnum must be used to read
    /// it back so that the encoding matches.
    /// </summary>
    public override void ToBinaryStream(BinaryWriter writer)
    {
      try
      {
        CalrivoSerializeRoot.WriteEnum<TiltCompensationState>(this.state, writer);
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
        // The field is assigned only after ReadEnum returns. A failed read therefore leaves the
        // previous state in place while Parsed becomes Failed.
        this.state = (TiltCompensationState) CalrivoSerializeRoot.ReadEnum<TiltCompensationState>(reader);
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
