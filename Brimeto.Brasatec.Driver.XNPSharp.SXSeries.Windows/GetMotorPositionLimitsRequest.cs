/*
 * Asks for the lowest and highest motor positions as function 7 on interface 22, and the limits
 * arrive in GetMotorPositionLimitsResponse. The request itself has no payload, so ToBinaryStream
 * writes nothing and ParseBinaryStream only marks the message Complete.
 */
using System;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
  [Request]
  internal class GetMotorPositionLimitsRequest : DeviceRequest<GetMotorPositionLimitsRequest>
  {
    public const byte GetMotorPositionLimitsId = 7;

    public GetMotorPositionLimitsRequest() 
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
        return GetMotorPositionLimitsId;
      }
    }
    public override String Func_Name
    {
      get
      {
        return "GetMotorPositionLimits";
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
        // This is zero, where the other requests on this interface use 2 or 10; the response
        // reports the same value.
        return (TU16)0;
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
        // There are no fields to read.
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
