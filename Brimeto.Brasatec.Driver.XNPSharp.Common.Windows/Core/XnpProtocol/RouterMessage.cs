using System;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;


namespace Brimeto.Core.XnpProtocol
{
  /// <summary>
  /// A routing target: a package id plus a 16-bit address and an 8-bit sub-address. On the wire the
  /// fields appear in that order.
  /// </summary>
  [Data]
  internal class RouterMessage : Brimeto.Types.Devices.DeviceValueType
  {
    #region Constructors
    
    /// <summary>
    /// Starts with package id None and zeroed addresses, so Equals and ToBinaryStream never see
    /// null fields.
    /// </summary>
    public RouterMessage() 
    {
      RouterPackageId = RouterPackageId.None;
      Address = new TU16();
      SubAddress = new TU8();
    }

    public RouterMessage( RouterPackageId routerPackageId, TU16 address, TU8 subAddress) 
    {
      RouterPackageId = routerPackageId;
      Address = address;
      SubAddress = subAddress;
    }

    #endregion

    RouterPackageId vRouterPackageId;

    public RouterPackageId RouterPackageId
    {
      get
      {
        return this.vRouterPackageId;
      }
      set
      {
        this.vRouterPackageId = value;
      }
    }

    TU16 vAddress;

    public TU16 Address
    {
      get
      {
        return this.vAddress;
      }
      set
      {
        this.vAddress = value;
      }
    }

    TU8 vSubAddress;

    public TU8 SubAddress
    {
      get
      {
        return this.vSubAddress;
      }
      set
      {
        this.vSubAddress = value;
      }
    }

    /// <summary>
    /// Type_Id returns this value.
    /// </summary>
    public const ushort TypeId = 62684;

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
      // The constant hash keeps lookups consistent with field-wise Equals even though the fields
      // can change. The cost is that hash lookups become linear.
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

      // Only an exact RouterMessage is compared by field; any other type goes to the base
      // comparison.
      if (obj.GetType()!=typeof(RouterMessage))
        return base.Equals(obj);

      RouterMessage b = (RouterMessage)obj;

      if (!this.vRouterPackageId.Equals(b.vRouterPackageId))
        return false;

      if (!this.vAddress.Equals(b.vAddress))
        return false;

      if (!this.vSubAddress.Equals(b.vSubAddress))
        return false;

      return true;
    }

    /// <summary>
    /// The equality operator
    /// </summary>
    /// <param name="a">The left side of the '==' operator</param>
    /// <param name="b">The right side argument for the '==' operator</param>
    /// <returns>A boolean result of the comparison</returns>

    public static bool operator == ( RouterMessage a, RouterMessage b ) 
    {
      // Null equals null. A null left side with a non-null right side returns false through the
      // check below.
      if ((Object)a==null) 
        if ((Object)b==null) 
          return true;

      if ((Object)a==null)
        return false;

      return a.Equals(b);
    }

    /// <summary>
    /// The inequality operator
    /// </summary>
    /// <param name="a">The left side of the '!=' operator</param>
    /// <param name="b">The right side argument for the '!=' operator</param>
    /// <returns>A boolean result of the comparison</returns>

    public static bool operator != ( RouterMessage a, RouterMessage b ) 
    { 
      return !(a==b);
    }

    #region BinarySerialization

    /// <summary>
    /// Serialize the device to a stream
    /// </summary>
    /// <param name="writer">The stream to serialize to</param>
    /// <exception cref="System.Exception">The serialization failed</exception>

    public override void ToBinaryStream( BinaryWriter writer ) 
    {
      // The catch only rethrows, so the exception passes to the caller unchanged. Bytes already
      // written before the failure stay in the stream.
      try 
      {
        // The write order of package id, then address, then sub-address must match the read order
        // in ParseBinaryStream, or fields shift on the way back in.
        CalrivoSerializeRoot.WriteEnum<RouterPackageId>( this.vRouterPackageId, writer );
        Address.ToBinaryStream(writer);
        SubAddress.ToBinaryStream(writer);
      }
      catch( Exception )
      {
        throw;
      }
    }

    /// <summary>
    /// Parse the device from the binary stream
    /// </summary>
    /// <param name="reader">The stream to read from</param>
    /// <param name="count">The number of bytes available in the stream</param>
    /// <exception cref="System.Exception">The serialization failed</exception>

    public override void ParseBinaryStream( BinaryReader reader, int count ) 
    {
      // The count argument is not used here; the field types alone decide how many bytes are read.
      try 
      {
        this.vRouterPackageId = (RouterPackageId)CalrivoSerializeRoot.ReadEnum<RouterPackageId>( reader );
        Globals.UnPack(reader, out this.vAddress );
        Globals.UnPack(reader, out this.vSubAddress );
        // This is set only after all three fields have been read, so a value of Complete means
        // every field was assigned.
        Parsed = ParsedStatus.Complete;
      }
      catch( Exception )
      {
        // Fields read before the failure keep their new values. Parsed marks the object as
        // unusable and the exception still reaches the caller.
        Parsed = ParsedStatus.Failed;
        throw;
      }
    }
    #endregion
  }
}
