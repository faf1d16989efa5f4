/*
 * Acknowledges StepperMoveRequest under function id 2, name StepperMove, interface 22 and timeout
 * 2, with no payload. ToBinaryStream writes nothing and ParseBinaryStream marks the message
 * Complete without reading.
 */
using System;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
  [Response]
  internal class StepperMoveResponse : DeviceResponse<StepperMoveResponse>
  {
    public const byte StepperMoveResponseId = 2;

    public StepperMoveResponse() 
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
        return StepperMoveResponseId;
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
    /// <summary>
    /// There is nothing to write.
    /// </summary>
    public override void ToBinaryStream(BinaryWriter writer)
    {
    }

    public override void ParseBinaryStream(BinaryReader reader, int count)
    {
      try 
      {
        // The outcome of the move is not carried here; the position, distance and result are
        // fields of StepperMoveCompleteEvent2.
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
