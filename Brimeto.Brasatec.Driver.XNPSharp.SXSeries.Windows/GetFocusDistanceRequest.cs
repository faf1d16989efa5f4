/*
 * Asks the device, as function 4 on interface 22, for the focus distance that belongs to a stepper
 * position, and sends that one TU16 value as the payload. The distance comes back in
 * GetFocusDistanceResponse. ToBinaryStream writes this field and ParseBinaryStream reads the same
 * field, and Parsed turns Complete only once the read has succeeded.
 */
using System;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
  [Request]
  internal class GetFocusDistanceRequest : DeviceRequest<GetFocusDistanceRequest>
  {
    /// <summary>
    /// Backs the Position property; the field name and the property name differ, so searching for
    /// one will not find the other.
    /// </summary>
    private TU16 _servoFocusStepperPosition;
    public const byte GetFocusDistanceId = 4;

    public GetFocusDistanceRequest() 
    :base()
    {
      this._servoFocusStepperPosition = new TU16();
    }

     public GetFocusDistanceRequest(TU16 servoFocusStepperPosition) 
    :this()
    {
      // Runs after the parameterless constructor and replaces the fresh TU16 that constructor
      // created.
      Position = servoFocusStepperPosition;
    }
    
    #region Properties 
    /// <summary><para>servo focus stepper motor position</para></summary>
    public TU16 Position
    {
      get
      {
        return this._servoFocusStepperPosition;
      }
      set
      {
        this._servoFocusStepperPosition = value;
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
        return GetFocusDistanceId;
      }
    }
    public override String Func_Name
    {
      get
      {
        return "GetFocusDistance";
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
        this._servoFocusStepperPosition.ToBinaryStream(writer);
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
        // If the read fails, Parsed is set to Failed before the exception is rethrown.
        Globals.UnPack(reader, out _servoFocusStepperPosition);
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
