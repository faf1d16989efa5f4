/*
 * Describes a notification that comes from the device, code 3 on interface 22. It reports where
 * the focus stepper stopped, the focus distance at that point and a result flag. The payload is
 * three values in a fixed order: the TU32 position, the TD64 focus distance and the TBool result.
 * ToBinaryStream writes them and ParseBinaryStream reads them in that same order. Its name string,
 * StepperMoveComplete2, differs from the class name.
 */
using System;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
  [DeviceEvent]
  internal class StepperMoveCompleteEvent2 : DeviceEventFromServer<StepperMoveCompleteEvent2>
  {
    /// <summary>
    /// A TU32, not the TU16 that StepperMoveToPosRequest and GetMotorPositionResponse use for
    /// positions.
    /// </summary>
    private TU32 _position;
    private TD64 _focusDistance;
    private TBool _result;
    /// <summary>
    /// Code 3 is also the function id of the StepperMoveToPos request and response.
    /// </summary>
    public const byte MessageCode = 3;

    public StepperMoveCompleteEvent2() 
    :base()
    {
      this._position = new TU32();
      this._focusDistance = new TD64();
      this._result = new TBool();
    }

    /// <summary>
    /// Assigns through the setters in the same order as the payload layout, after the parameterless
    /// constructor has created fresh defaults.
    /// </summary>
    public StepperMoveCompleteEvent2(TU32 position, TD64 focusDistance, TBool result)
    :this()
    {
      Position = position;
      FocusDistance = focusDistance;
      Result = result;
    }
    
    #region Properties 
    /// <summary><para>current focus stepper motor position</para></summary>
    public TU32 Position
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
    /// <summary><para>calculated focus distance when motor is at given position</para></summary>
    public TD64 FocusDistance
    {
      get
      {
        return this._focusDistance;
      }
      set
      {
        this._focusDistance = value;
      }
    }
    /// <summary><para>result status of execution</para></summary>
    public TBool Result
    {
      get
      {
        return this._result;
      }
      set
      {
        this._result = value;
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
        return MessageCode;
      }
    }
    public override String Func_Name
    {
      get
      {
        return "StepperMoveComplete2";
      }
    }
    public override Byte Func_InterfaceId
    {
      get
      {
        return 22;
      }
    }
    #endregion
  
    #region methods
    public override void ToBinaryStream(BinaryWriter writer)
    {
      try 
      {
        this._position.ToBinaryStream(writer);
        this._focusDistance.ToBinaryStream(writer);
        this._result.ToBinaryStream(writer);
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
        // The three reads must follow the write order. If a later read throws, any field already
        // read keeps its new value while Parsed becomes Failed.
        Globals.UnPack(reader, out _position);
        Globals.UnPack(reader, out _focusDistance);
        Globals.UnPack(reader, out _result);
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
