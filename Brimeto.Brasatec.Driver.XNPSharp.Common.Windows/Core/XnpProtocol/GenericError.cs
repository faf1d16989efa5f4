using System;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;


namespace Brimeto.Core.XnpProtocol
{
  /// <summary>
  /// An error report: a one-byte code followed by a text message.
  /// </summary>
  [Data]
  internal class GenericError : Brimeto.Types.Devices.DeviceValueType
  {
    #region Constructors
    
    /// <summary>
    /// Starts with a zero code and an empty string object instead of null, so serializing a default
    /// instance works.
    /// </summary>
    public GenericError() 
    {
      ErrorCode = new TU8();
      ErrorString = new TStringA();
    }

    public GenericError( TU8 errorCode, TStringA errorString) 
    {
      ErrorCode = errorCode;
      ErrorString = errorString;
    }

    #endregion

    TU8 vErrorCode;

    public TU8 ErrorCode
    {
      get
      {
        return this.vErrorCode;
      }
      set
      {
        this.vErrorCode = value;
      }
    }

    TStringA vErrorString;

    public TStringA ErrorString
    {
      get
      {
        return this.vErrorString;
      }
      set
      {
        this.vErrorString = value;
      }
    }

    /// <summary>
    /// Must equal the value returned by Type_Id.
    /// </summary>
    public const ushort TypeId = 56178;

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
      // All instances share hash 0, which keeps hashing consistent with the field-wise Equals
      // below.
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

      // A different runtime type is handed to the base comparison instead of returning false
      // outright.
      if (obj.GetType()!=typeof(GenericError))
        return base.Equals(obj);

      GenericError b = (GenericError)obj;

      if (!this.vErrorCode.Equals(b.vErrorCode))
        return false;

      // The strings are compared through TStringA.Equals, so the result depends on how that type
      // defines equality.
      if (!this.vErrorString.Equals(b.vErrorString))
        return false;

      return true;
    }

    /// <summary>
    /// The equality operator
    /// </summary>
    /// <param name="a">The left side of the '==' operator</param>
    /// <param name="b">The right side argument for the '==' operator</param>
    /// <returns>A boolean result of the comparison</returns>

    public static bool operator == ( GenericError a, GenericError b ) 
    {
      // Both null gives true. Exactly one null gives false, either here or inside Equals.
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

    public static bool operator != ( GenericError a, GenericError b ) 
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
        // The code is written before the string, matching the read order in ParseBinaryStream.
        this.vErrorCode.ToBinaryStream(writer);
        this.vErrorString.ToBinaryStream(writer);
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
      try 
      {
        // The count argument is ignored; the string type decides its own length when it is read.
        Globals.UnPack(reader, out this.vErrorCode );
        Globals.UnPack(reader, out this.vErrorString );
        // This is reached only if both fields were read without an exception.
        Parsed = ParsedStatus.Complete;
      }
      catch( Exception )
      {
        // A partly read error keeps any fields already assigned. Callers should check Parsed or
        // handle the rethrown exception.
        Parsed = ParsedStatus.Failed;
        throw;
      }
    }
    #endregion
  }
}
