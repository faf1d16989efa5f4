/*
 * Defines the empty reply to command 26 on interface 14, which answers SetSurePointRequest2. It
 * carries no fields, so ToBinaryStream adds no bytes and ParseBinaryStream reads none. Parsing
 * only sets Parsed to Complete.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
  [ResponseAttribute]
  internal class SetSurePointResponse2 : DeviceResponse<SetSurePointResponse2>
  {
    public const byte CommandId = 26;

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
    /// Nothing is written, and the reply carries no state back to the caller.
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
