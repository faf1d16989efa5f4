/*
 * Asks for the current motor position as function 6 on interface 22, and GetMotorPositionResponse
 * returns the value. It carries no parameters: ToBinaryStream writes nothing and ParseBinaryStream
 * reads nothing before setting Parsed to Complete.
 */
using System;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
  [Request]
  internal class GetMotorPositionRequest : DeviceRequest<GetMotorPositionRequest>
  {
    public const byte GetMotorPositionId = 6;

    public GetMotorPositionRequest() 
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
        return GetMotorPositionId;
      }
    }
    public override String Func_Name
    {
      get
      {
        return "GetMotorPosition";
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
        // Uses the same timeout of 2 as its response.
        return (TU16)2;
      }
    }
    #endregion
  
    #region methods
    /// <summary>
    /// Nothing is written, so this message adds no bytes of its own.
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
