/*
 * Carries one TD64 focus value to the device as function 1 on interface 22, answered by
 * FocusAbsResponse under the same id and name. ToBinaryStream writes that value and
 * ParseBinaryStream reads it back from the same place, so the payload is just this one field.
 * Parsed is set to Complete only after the read succeeds.
 */
using System;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
  [Request]
  internal class FocusAbsRequest : DeviceRequest<FocusAbsRequest>
  {
    /// <summary>
    /// The parameterless constructor sets this to a fresh TD64, and the other constructor then
    /// replaces it through Position.
    /// </summary>
    private TD64 _position;
    public const byte FocusAbsId = 1;

    public FocusAbsRequest() 
    :base()
    {
      this._position = new TD64();
    }

     public FocusAbsRequest(TD64 position) 
    :this()
    {
      Position = position;
    }
    
    #region Properties 
    /// <summary><para>new focus distance to set</para></summary>
    public TD64 Position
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
        return FocusAbsId;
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
        // Reads straight into the field; if UnPack throws, Parsed becomes Failed and the exception
        // still reaches the caller.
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
