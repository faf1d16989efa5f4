/*
 * Orders the focus stepper to move a number of steps in a given direction, as function 2 on
 * interface 22, and StepperMoveResponse is the empty acknowledgement. ToBinaryStream writes the
 * step count first and then the direction enum through CalrivoSerializeRoot.WriteEnum.
 */
using System;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
  [Request]
  internal class StepperMoveRequest : DeviceRequest<StepperMoveRequest>
  {
    private TU32 _stepsToMove;
    /// <summary>
    /// Starts at default(StepperDirection), the enum's zero value, when no direction is given.
    /// </summary>
    private StepperDirection _direction;
    public const byte StepperMoveId = 2;

    public StepperMoveRequest() 
    :base()
    {
      this._stepsToMove = new TU32();
      this._direction = default(StepperDirection);
    }

     public StepperMoveRequest(TU32 stepsToMove, StepperDirection direction) 
    :this()
    {
      StepsToMove = stepsToMove;
      Direction = direction;
    }
    
    #region Properties 
    /// <summary><para>steps to move</para></summary>
    public TU32 StepsToMove
    {
      get
      {
        return this._stepsToMove;
      }
      set
      {
        this._stepsToMove = value;
      }
    }
    /// <summary><para>direction to move</para></summary>
    public StepperDirection Direction
    {
      get
      {
        return this._direction;
      }
      set
      {
        this._direction = value;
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
        return StepperMoveId;
      }
    }
    public override String Func_Name
    {
      get
      {
        return "StepperMove";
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
        // The step count comes before the direction in the payload, so any parser must read the
        // TU32 before the enum.
        this._stepsToMove.ToBinaryStream(writer);
        // The enum is boxed to Object and handed to WriteEnum, which decides its encoding.
        CalrivoSerializeRoot.WriteEnum<StepperDirection>((Object)this._direction, writer);
      } 
      catch(Exception) 
      {
        throw;
      }
    }
    #endregion
  }
}
