/*
 * Orders the focus stepper to an absolute position, as function 3 on interface 22, and
 * StepperMoveToPosResponse acknowledges it. The one TU16 position is the whole payload:
 * ToBinaryStream writes it and ParseBinaryStream reads it back into the same field. Parsed becomes
 * Complete on success, or Failed when UnPack throws, and the exception is passed on.
 */
using System;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
  [Request]
  internal class StepperMoveToPosRequest : DeviceRequest<StepperMoveToPosRequest>
  {
    /// <summary>
    /// A TU16, the same type that GetMotorPositionResponse and the limits response use, so values
    /// from those responses can be passed in unchanged.
    /// </summary>
    private TU16 _position;
    public const byte StepperMoveToPosId = 3;

    public StepperMoveToPosRequest() 
    :base()
    {
      this._position = new TU16();
    }

     public StepperMoveToPosRequest(TU16 position) 
    :this()
    {
      // Overwrites the fresh TU16 that the chained constructor created.
      Position = position;
    }
    
    #region Properties 
    /// <summary><para>stepper motor position</para></summary>
    public TU16 Position
    {
      get
      {
        return this._position;
      }
      set
      {
        this._position = value;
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
        return StepperMoveToPosId;
      }
    }
    public override String Func_Name
    {
      get
      {
        return "StepperMoveToPos";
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
        this._position.ToBinaryStream(writer);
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
        // Reads directly into the field and bypasses the Position setter.
        Globals.UnPack(reader, out _position);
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
