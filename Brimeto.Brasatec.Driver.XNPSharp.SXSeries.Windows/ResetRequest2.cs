/*
 * Sends a reset as function 8 on interface 22, acknowledged by ResetResponse2 under the same id
 * and name. It has no payload in either direction of serialisation. Its DefaultTimeOut of 10 is
 * the largest shown on this interface and is shared with GetMotorOffset.
 */
using System;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
  [Request]
  internal class ResetRequest2 : DeviceRequest<ResetRequest2>
  {
    public const byte ResetId = 8;

    public ResetRequest2() 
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
        return ResetId;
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
        // There is nothing to read; the message is complete as soon as it is identified.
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
