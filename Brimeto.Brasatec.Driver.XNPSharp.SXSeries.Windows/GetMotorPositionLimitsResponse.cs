/*
 * Returns the allowed motor position range for GetMotorPositionLimitsRequest, under the same
 * function id 7, name, interface 22 and timeout 0. The payload is two TU16 values, written by
 * ToBinaryStream with the minimum first and the maximum second.
 */
using System;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
  [Response]
  internal class GetMotorPositionLimitsResponse : DeviceResponse<GetMotorPositionLimitsResponse>
  {
    /// <summary>
    /// The minimum and maximum are stored independently; nothing here checks that the minimum does
    /// not exceed the maximum.
    /// </summary>
    private TU16 _minPosition;
    private TU16 _maxPosition;
    public const byte GetMotorPositionLimitsResponseId = 7;

    public GetMotorPositionLimitsResponse() 
    :base()
    {
      this._minPosition = new TU16();
      this._maxPosition = new TU16();
    }

     /// <summary>
     /// Sets the minimum before the maximum, both through their setters, after the parameterless
     /// constructor has created fresh defaults.
     /// </summary>
     public GetMotorPositionLimitsResponse(TU16 minPosition, TU16 maxPosition) 
    :this()
    {
      MinPosition = minPosition;
      MaxPosition = maxPosition;
    }
    
    #region Properties 
    /// <summary><para>minimal focus motor position</para></summary>
    public TU16 MinPosition
    {
      get
      {
        return this._minPosition;
      }
      set
      {
        this._minPosition = value;
      }
    }
    /// <summary><para>maximal focus motor position</para></summary>
    public TU16 MaxPosition
    {
      get
      {
        return this._maxPosition;
      }
      set
      {
        this._maxPosition = value;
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
        return GetMotorPositionLimitsResponseId;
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
        return (TU16)0;
      }
    }
    #endregion
  
    #region methods
    public override void ToBinaryStream(BinaryWriter writer)
    {
      try 
      {
        // Order matters in the payload: minimum first, then maximum, so any reader must unpack
        // them in this sequence.
        this._minPosition.ToBinaryStream(writer);
        this._maxPosition.ToBinaryStream(writer);
      } 
      catch(Exception) 
      {
        throw;
      }
    }
    #endregion
  }
}
