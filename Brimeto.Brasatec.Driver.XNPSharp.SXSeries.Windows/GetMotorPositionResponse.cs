/*
 * Reports the motor position for GetMotorPositionRequest and shares its function id 6, name,
 * interface 22 and timeout 2. The single TU16 field is the whole payload: ToBinaryStream writes it
 * and ParseBinaryStream reads it back into the same field. Parsed is marked Complete on success,
 * and Failed, with the exception rethrown, when the read fails.
 */
using System;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
  [Response]
  internal class GetMotorPositionResponse : DeviceResponse<GetMotorPositionResponse>
  {
    /// <summary>
    /// This is a TU16, whereas StepperMoveCompleteEvent2 reports its position as a TU32, so the two
    /// values do not share one payload type.
    /// </summary>
    private TU16 _motorPosition;
    public const byte GetMotorPositionResponseId = 6;

    public GetMotorPositionResponse() 
    :base()
    {
      this._motorPosition = new TU16();
    }

     public GetMotorPositionResponse(TU16 motorPosition) 
    :this()
    {
      MotorPosition = motorPosition;
    }
    
    #region Properties 
    /// <summary><para>motor position</para></summary>
    public TU16 MotorPosition
    {
      get
      {
        return this._motorPosition;
      }
      set
      {
        this._motorPosition = value;
      }
    }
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
        return GetMotorPositionResponseId;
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
        return (TU16)2;
      }
    }
    #endregion
  
    #region methods
    public override void ToBinaryStream(BinaryWriter writer)
    {
      try 
      {
        this._motorPosition.ToBinaryStream(writer);
      } 
      catch(Exception) 
      {
        throw;
      }
    }

    public override void ParseBinaryStream(BinaryReader reader, int count)
    {
      try 
      {
        // Writes straight into the backing field and bypasses the MotorPosition setter.
        Globals.UnPack(reader, out _motorPosition);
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
