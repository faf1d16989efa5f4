/*
 * Acknowledges ResetRequest2 with the matching function id 8, name Reset, interface 22 and timeout
 * 10, and carries no data. ToBinaryStream writes nothing and ParseBinaryStream reads nothing, so
 * the arrival of the message is the whole reply.
 */
using System;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
  [Response]
  internal class ResetResponse2 : DeviceResponse<ResetResponse2>
  {
    /// <summary>
    /// Equal to ResetRequest2.ResetId, but the two constants are separate, so changing one does not
    /// change the other.
    /// </summary>
    public const byte ResetResponseId = 8;

    public ResetResponse2() 
    :base()
    {
    }
    
    #region Properties 
    #endregion

    #region RequestedFields
    [System.ComponentModel.DefaultValue(false)]
    public override Boolean IsInternal
    {
      get
      {
        return false;
      }
    }
    public override Byte Func_Id
    {
      get
      {
        return ResetResponseId;
      }
    }
    public override String Func_Name
    {
      get
      {
        return "Reset";
      }
    }
    public override Byte Func_InterfaceId
    {
      get
      {
        return 22;
      }
    }
    public override TU16 DefaultTimeOut
    {
      get
      {
        return (TU16)10;
      }
    }
    #endregion
  
    #region methods
    public override void ToBinaryStream(BinaryWriter writer)
    {
    }

    public override void ParseBinaryStream(BinaryReader reader, int count)
    {
      try 
      {
        this.Parsed = ParsedStatus.Complete;
      } 
      catch(Exception) 
      {
        this.Parsed = ParsedStatus.Failed;
        throw;
      }
    }

    #endregion
  }
}
