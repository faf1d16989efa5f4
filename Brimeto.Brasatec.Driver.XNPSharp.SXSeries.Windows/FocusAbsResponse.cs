/*
 * Acknowledges FocusAbsRequest with the same function id 1, name and interface 22, but carries no
 * data. ToBinaryStream writes nothing and ParseBinaryStream reads nothing, so the message is
 * complete as soon as it is recognised.
 */
using System;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
  [Response]
  internal class FocusAbsResponse : DeviceResponse<FocusAbsResponse>
  {
    public const byte FocusAbsResponseId = 1;

    public FocusAbsResponse() 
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
        return FocusAbsResponseId;
      }
    }
    public override String Func_Name
    {
      get
      {
        return "FocusAbs";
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
    /// Empty body, because the message has no payload to write.
    /// </summary>
    public override void ToBinaryStream(BinaryWriter writer)
    {
    }

    public override void ParseBinaryStream(BinaryReader reader, int count)
    {
      try 
      {
        // No bytes are taken from reader; the arrival of the message is the whole answer.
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
