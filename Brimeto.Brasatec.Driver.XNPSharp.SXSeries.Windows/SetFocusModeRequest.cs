/*
 * Sends a new focus mode as function 5 on interface 22, and SetFocusModeResponse is the empty
 * acknowledgement. The only field is a FocusMode2 enum, written by CalrivoSerializeRoot.WriteEnum
 * and read back by ReadEnum, so the enum's form in the payload is decided there and not in this
 * class. Parsed becomes Complete after a successful read and Failed if ReadEnum throws.
 */
using System;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
  [Request]
  internal class SetFocusModeRequest : DeviceRequest<SetFocusModeRequest>
  {
    private FocusMode2 _focusMode;
    public const byte SetFocusModeId = 5;

    public SetFocusModeRequest() 
    :base()
    {
      // default(FocusMode2) is the enum member with value zero, or plain zero if no such member is
      // declared.
      this._focusMode = default(FocusMode2);
    }

     public SetFocusModeRequest(FocusMode2 focusMode) 
    :this()
    {
      FocusMode = focusMode;
    }
    
    #region Properties 
    /// <summary><para>new focus mode to set</para></summary>
    public FocusMode2 FocusMode
    {
      get
      {
        return this._focusMode;
      }
      set
      {
        this._focusMode = value;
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
        return SetFocusModeId;
      }
    }
    public override String Func_Name
    {
      get
      {
        return "SetFocusMode";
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
        // The enum is boxed to Object before it is passed on.
        CalrivoSerializeRoot.WriteEnum<FocusMode2>((Object)this._focusMode, writer);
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
        // The result of ReadEnum is cast back to FocusMode2 before it is stored.
        this._focusMode = (FocusMode2)CalrivoSerializeRoot.ReadEnum<FocusMode2>(reader);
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
