/*
 * Requests the motor offset as function 9 on interface 22, and GetMotorOffsetResponse carries the
 * answer. There is no payload: ToBinaryStream writes nothing and ParseBinaryStream reads nothing
 * before marking the message Complete. Its DefaultTimeOut of 10 is larger than the 2 used by the
 * focus and stepper requests.
 */
using System;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
  [Request]
  internal class GetMotorOffsetRequest : DeviceRequest<GetMotorOffsetRequest>
  {
    public const byte GetMotorOffsetId = 9;

    public GetMotorOffsetRequest() 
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
        return GetMotorOffsetId;
      }
    }
    public override String Func_Name
    {
      get
      {
        return "GetMotorOffset";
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
    /// <summary>
    /// No parameters are sent; the function id alone selects the operation.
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
      catch(Exception) 
      {
        this.Parsed = ParsedStatus.Failed;
        throw;
      }
    }

    #endregion
  }
}
