/*
 * Carries the motor offset back for GetMotorOffsetRequest and matches its function id 9, name,
 * interface 22 and timeout of 10. The payload is one TS32 value. ToBinaryStream writes it and
 * ParseBinaryStream reads it into the same field, setting Parsed to Complete on success, or to
 * Failed before rethrowing.
 */
using System;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
  [Response]
  internal class GetMotorOffsetResponse : DeviceResponse<GetMotorOffsetResponse>
  {
    /// <summary>
    /// Typed TS32, unlike the TU16 motor positions elsewhere on this interface; because both
    /// methods defer to this type, changing it changes the payload layout in both directions.
    /// </summary>
    private TS32 _offset;
    public const byte GetMotorOffsetResponseId = 9;

    public GetMotorOffsetResponse() 
    :base()
    {
      this._offset = new TS32();
    }

     public GetMotorOffsetResponse(TS32 offset) 
    :this()
    {
      Offset = offset;
    }
    
    #region Properties 
    /// <summary><para>motor offset</para></summary>
    public TS32 Offset
    {
      get
      {
        return this._offset;
      }
      set
      {
        this._offset = value;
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
        return GetMotorOffsetResponseId;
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
    public override void ToBinaryStream(BinaryWriter writer)
    {
      try 
      {
        this._offset.ToBinaryStream(writer);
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
        // Marks the message Failed and rethrows if the reader cannot supply the value.
        Globals.UnPack(reader, out _offset);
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
