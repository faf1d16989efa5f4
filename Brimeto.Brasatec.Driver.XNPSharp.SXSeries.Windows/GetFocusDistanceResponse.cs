/*
 * Returns the focus distance that GetFocusDistanceRequest asks for, using the same function id 4,
 * name and interface 22. The whole payload is one TD64 value, which ToBinaryStream writes and
 * ParseBinaryStream reads back from the same position. Parsed is Complete after a successful read
 * and Failed if UnPack throws, and the exception is passed on.
 */
using System;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
  [Response]
  internal class GetFocusDistanceResponse : DeviceResponse<GetFocusDistanceResponse>
  {
    /// <summary>
    /// Holds a fresh TD64 until the constructor that takes an argument, or the FocusDistance
    /// setter, replaces it.
    /// </summary>
    private TD64 _focusDistance;
    public const byte GetFocusDistanceResponseId = 4;

    public GetFocusDistanceResponse() 
    :base()
    {
      this._focusDistance = new TD64();
    }

     public GetFocusDistanceResponse(TD64 focusDistance) 
    :this()
    {
      FocusDistance = focusDistance;
    }
    
    #region Properties 
    /// <summary><para>computed focus distance</para></summary>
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
        return GetFocusDistanceResponseId;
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
        // Writes the single field that ParseBinaryStream expects; adding a field means changing
        // both methods, in the same order.
        this._focusDistance.ToBinaryStream(writer);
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
        Globals.UnPack(reader, out _focusDistance);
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
