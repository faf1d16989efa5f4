/*
 * Acknowledges StepperMoveToPosRequest with the matching function id 3, name, interface 22 and
 * timeout 2, and carries no payload. ToBinaryStream writes nothing and ParseBinaryStream reads
 * nothing before marking the message Complete.
 */
using System;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
  [Response]
  internal class StepperMoveToPosResponse : DeviceResponse<StepperMoveToPosResponse>
  {
    /// <summary>
    /// Shares the number 3 with the request id and with StepperMoveCompleteEvent2.MessageCode.
    /// </summary>
    public const byte StepperMoveToPosResponseId = 3;

    public StepperMoveToPosResponse() 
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
        return StepperMoveToPosResponseId;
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
    }

    public override void ParseBinaryStream(BinaryReader reader, int count)
    {
      try 
      {
        // No bytes are consumed, so the reader is left where it was.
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
