using System;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;


namespace Brimeto.Core.XnpProtocol
{
  /// <summary>
  /// A protocol version: a text tag followed by a 16-bit number. Equality requires both parts to
  /// match.
  /// </summary>
  [Data]
  internal class ProtocolVersion : Brimeto.Types.Devices.DeviceValueType
  {
    #region Constructors
    
    /// <summary>
    /// Starts with an empty tag and a zero number, never null.
    /// </summary>
    public ProtocolVersion() 
    {
      VersionTypeTag = new TStringA();
      VersionNumberId = new TU16();
    }

    public ProtocolVersion( TStringA versionTypeTag, TU16 versionNumberId) 
    {
      VersionTypeTag = versionTypeTag;
      VersionNumberId = versionNumberId;
    }

    #endregion

    TStringA vVersionTypeTag;

    public TStringA VersionTypeTag
    {
      get
      {
        return this.vVersionTypeTag;
      }
      set
      {
        this.vVersionTypeTag = value;
      }
    }

    TU16 vVersionNumberId;

    public TU16 VersionNumberId
    {
      get
      {
        return this.vVersionNumberId;
      }
      set
      {
        this.vVersionNumberId = value;
      }
    }

    /// <summary>
    /// Must equal the value returned by Type_Id.
    /// </summary>
    public const ushort TypeId = 45267;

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
      // The constant hash keeps all versions in one bucket, so hashing agrees with the value
      // comparison in Equals.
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

      // Only an exact ProtocolVersion type is compared by field.
      if (obj.GetType()!=typeof(ProtocolVersion))
        return base.Equals(obj);

      ProtocolVersion b = (ProtocolVersion)obj;

      if (!this.vVersionTypeTag.Equals(b.vVersionTypeTag))
        return false;

      if (!this.vVersionNumberId.Equals(b.vVersionNumberId))
        return false;

      return true;
    }

    /// <summary>
    /// The equality operator
    /// </summary>
    /// <param name="a">The left side of the '==' operator</param>
    /// <param name="b">The right side argument for the '==' operator</param>
    /// <returns>A boolean result of the comparison</returns>

    public static bool operator == ( ProtocolVersion a, ProtocolVersion b ) 
    {
      // Both null gives true. A null on only one side gives false.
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

    public static bool operator != ( ProtocolVersion a, ProtocolVersion b ) 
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
      try 
      {
        // The tag is written before the number. ParseBinaryStream reads them in the same order,
        // and the two must stay aligned.
        this.vVersionTypeTag.ToBinaryStream(writer);
        this.vVersionNumberId.ToBinaryStream(writer);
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
      // The count argument is not checked against the bytes actually read.
      try 
      {
        Globals.UnPack(reader, out this.vVersionTypeTag );
        Globals.UnPack(reader, out this.vVersionNumberId );
        // Set only after both fields were read.
        Parsed = ParsedStatus.Complete;
      }
      catch( Exception )
      {
        // Marks the object as failed and rethrows. Any tag already read is not rolled back.
        Parsed = ParsedStatus.Failed;
        throw;
      }
    }
    #endregion
  }
}
