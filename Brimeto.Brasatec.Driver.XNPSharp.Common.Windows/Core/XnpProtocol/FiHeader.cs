using System;
using Brimeto.Types;
using Brimeto.Types.Devices;


namespace Brimeto.Core.XnpProtocol
{
  /// <summary>
  /// Header fields for one frame. Equality compares all seven fields, so two headers that differ
  /// only in MessageId or Timeout are not equal.
  /// </summary>
  [Data]
  internal class FiHeader : Brimeto.Types.Devices.DeviceValueType
  {
    #region Constructors
    
    /// <summary>
    /// Every field starts at its zero or default value, and MessageType starts as None. No field is
    /// ever left null, so Equals can call Equals on each field without a null check.
    /// </summary>
    public FiHeader() 
    {
      InterfaceId = new TU8();
      MessageType = FiMessageType.None;
      MessageId = new TU8();
      Timeout = new TU16();
      CommandHandle = new TU8();
      RequestStatus = RequestStatus.Ok;
      DataOffset = new TU8();
    }

    /// <summary>
    /// Stores the arguments as given, with no range or null checks. A null argument will make a
    /// later Equals call throw.
    /// </summary>
    public FiHeader( TU8 interfaceId, FiMessageType messageType, TU8 messageId, TU16 timeout, TU8 commandHandle, RequestStatus requestStatus, TU8 dataOffset) 
    {
      InterfaceId = interfaceId;
      MessageType = messageType;
      MessageId = messageId;
      Timeout = timeout;
      CommandHandle = commandHandle;
      RequestStatus = requestStatus;
      DataOffset = dataOffset;
    }

    #endregion

    TU8 IfId;

    public TU8 InterfaceId
    {
      get
      {
        return this.IfId;
      }
      set
      {
        this.IfId = value;
      }
    }

    FiMessageType TyMsg;

    public FiMessageType MessageType
    {
      get
      {
        return this.TyMsg;
      }
      set
      {
        this.TyMsg = value;
      }
    }

    TU8 MsgId;

    public TU8 MessageId
    {
      get
      {
        return this.MsgId;
      }
      set
      {
        this.MsgId = value;
      }
    }

    TU16 Time;

    public TU16 Timeout
    {
      get
      {
        return this.Time;
      }
      set
      {
        this.Time = value;
      }
    }

    TU8 CommandHdle;

    public TU8 CommandHandle
    {
      get
      {
        return this.CommandHdle;
      }
      set
      {
        this.CommandHdle = value;
      }
    }

    RequestStatus ReqStatus;

    public RequestStatus RequestStatus
    {
      get
      {
        return this.ReqStatus;
      }
      set
      {
        this.ReqStatus = value;
      }
    }

    TU8 DataOff;

    public TU8 DataOffset
    {
      get
      {
        return this.DataOff;
      }
      set
      {
        this.DataOff = value;
      }
    }

    /// <summary>
    /// Type_Id returns this value. The constant lets callers use the id
    /// without an instance, and the property gives it from an instance.
    /// </summary>
    public const ushort TypeId = 44514;

    public override ushort Type_Id
    {
      get
      {
        return TypeId;
      }
    }

    /// <summary>
    /// Get the runtime hashcode for use with index
    /// </summary>

    public override int GetHashCode()
    {
      // Every instance returns 0, so hash-based collections put all headers in one bucket and fall
      // back to Equals. This stays consistent with Equals even when fields change after the object
      // is inserted.
      return 0;
    }

    /// <summary>
    /// Return true if both items equal
    /// </summary>
    /// <param name="obj">The right side argument for '=='</param>
    /// <returns>True if obj equals this</returns>

    public override bool Equals( object obj )
    {
      if ((Object)obj==null) 
        return false;

      // An object of another type, including a subclass, is passed to the base comparison instead
      // of being compared field by field.
      if (obj.GetType()!=typeof(FiHeader))
        return base.Equals(obj);

      FiHeader b = (FiHeader)obj;

      // The fields are compared in declaration order, and the first mismatch returns false.
      if (!this.IfId.Equals(b.IfId))
        return false;

      if (!this.TyMsg.Equals(b.TyMsg))
        return false;

      if (!this.MsgId.Equals(b.MsgId))
        return false;

      if (!this.Time.Equals(b.Time))
        return false;

      if (!this.CommandHdle.Equals(b.CommandHdle))
        return false;

      if (!this.ReqStatus.Equals(b.ReqStatus))
        return false;

      if (!this.DataOff.Equals(b.DataOff))
        return false;

      return true;
    }

    /// <summary>
    /// The equality operator
    /// </summary>
    /// <param name="a">The left side of the '==' operator</param>
    /// <param name="b">The right side argument for the '==' operator</param>
    /// <returns>A boolean result of the comparison</returns>

    public static bool operator == ( FiHeader a, FiHeader b ) 
    {
      // Two null references are equal. A null left side with a non-null right side falls through
      // to the next check and returns false.
      if ((Object)a==null) 
        if ((Object)b==null) 
          return true;

      if ((Object)a==null)
        return false;

      // A null right side reaches Equals, which returns false.
      return a.Equals(b);
    }

    /// <summary>
    /// The inequality operator
    /// </summary>
    /// <param name="a">The left side of the '!=' operator</param>
    /// <param name="b">The right side argument for the '!=' operator</param>
    /// <returns>A boolean result of the comparison</returns>

    public static bool operator != ( FiHeader a, FiHeader b ) 
    { 
      // Defined through == so the two operators can never disagree.
      return !(a==b);
    }
  }
}
