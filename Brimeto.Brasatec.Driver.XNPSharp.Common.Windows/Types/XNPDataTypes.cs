/*
 * Wraps protocol values so they can be written to and read from binary streams: a boolean stored
 * as a single byte, and ASCII or UTF-16 strings stored as a byte length followed by the encoded
 * bytes. Both string classes share a generic base that truncates to MaxLength and recalculates the
 * byte size whenever Value is assigned. The second namespace holds plain device and interface
 * descriptors, plus abstract roots for device values, variables and functions. Those roots track
 * parse status and read or write enums at the width of their underlying integer type.
 * ParseByteArray wraps a byte array in a reader and hands it to the concrete type's
 * ParseBinaryStream.
 */
using System;
using System.Diagnostics;
using System.ComponentModel;
using System.Xml;
using System.Xml.Serialization;
using System.IO;
using System.Text;
using System.Collections.Generic;
using Brimeto.Brasatec.DriverCommon;
using System.Reflection;

namespace Brimeto.Types
{

    [DebuggerDisplay("Value = {m_value}")]
    [TypeConverter (typeof (BooleanConverter))]
    [Data]
    internal class TBool : CalrivoType, ICalrivoTypeParseString
    {
    	#region members

    	/// <summary>
    	/// Holds the wrapped boolean and is read directly by the cast operators and equality
    	/// checks.
    	/// </summary>
    	protected bool m_value;

    	/// <summary>
    	/// On the wire only these two byte values are written, but any nonzero byte read back
    	/// counts as true.
    	/// </summary>
    	public const byte TBool_True = 1;
        public const byte TBool_False = 0;

    	#endregion

    	#region constructors

    	public TBool() : base(1)
    	{
    		m_value = false;
    	}

    	public TBool(bool b) : base(1)
    	{
    		m_value = b;
    	}

    	/// <summary>
    	/// Copies only the boolean, so the new instance does not share state with the source.
    	/// </summary>
    	public TBool(TBool b) : base(1)
    	{
    		m_value = b.m_value;
    	}

    	#endregion

    	#region properties
		public override ushort Type_Id
		{
			[DebuggerStepThrough()]
			get { return (ushort) CalrivoTypes.CalrivoTypes_TBool; }
		}


		public override Type SystemType
		{
			[DebuggerStepThrough()]
			get { return typeof(bool); }
		}


		[Browsable(false)]
		[XmlAttribute (AttributeName="Value")]
		public bool Value
		{
			get { return m_value;}
			set {m_value = value; }
		}

		#endregion

		#region Stream serialization/deserialization
		public override void ToBinaryStream(System.IO.BinaryWriter writer)
		{
			// Always emits exactly one byte, so a TBool occupies one byte in the stream.
			byte value = (m_value) ? TBool_True : TBool_False;
			writer.Write(value);
		}

		public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
		{
			
			// The count argument is ignored and exactly one byte is consumed; for example a byte
			// of 0x02 is accepted and yields true.
			byte id = reader.ReadByte();
			this.m_value = (id != TBool_False);
			this.Parsed = ParsedStatus.Complete;
		}
		#endregion


    	#region methods
        public override void ParseString(string sValue)
        {
            try
            {
                // Convert.ToBoolean accepts "True" or "false" in any letter case and returns false
                // for a null string; input such as "1" or "yes" throws FormatException, which is
                // rewrapped below.
                m_value = Convert.ToBoolean (sValue);
            }
            catch (Exception e)
            {
                throw new ArgumentException("Could not parse the input string", e);
            }
        }
    	#endregion

    	#region Cast operators

    	public static implicit operator bool(TBool other)
    	{
    		// Dereferences the operand, so converting a null TBool to bool throws
    		// NullReferenceException.
    		return other.m_value;
    	}


    	public static implicit operator TBool(bool other)
    	{
    		return new TBool(other);
    	}

    	#endregion

    	#region static method
    	public static TBool FromBinaryStream(System.IO.BinaryReader reader)
    	{
			TBool b = new TBool ();
			b.ParseBinaryStream (reader, 1);
			return b;
    	}

    	#endregion

    	#region comparing and conversion functionality

    	/// <summary>
    	/// Two nulls compare equal and one null never equals an instance; otherwise the comparison
    	/// goes through Equals(TBool), which also requires the same runtime type.
    	/// </summary>
    	public static bool operator==(TBool a, TBool b)
        {
            if ((object)a == null)
            {
                if ((object)b != null)
                    return false;
            }
            else
                return a.Equals (b);

            return true;
        }

    	public static bool operator!=(TBool a, TBool b)
        {
			if ((object)a == null) {
				if ((object)b != null)
					return true;
			} else
				return !a.Equals (b);
            return false;
        }

        public override string ToString()
        {
                return m_value.ToString();
        }


        public override bool Equals(object obj)
        {
            // A non-TBool argument becomes null through the as-cast and so compares unequal.
            return Equals(obj as TBool);
        }


        public bool Equals(bool b)
        {
            // Wraps the raw bool so it goes through the same comparison path as a TBool argument.
            return Equals(new TBool (b));
        }
        public bool Equals(TBool p)
        {
            if ((object)p == null)
                return false;

            if (object.ReferenceEquals(this, p))
                return true;

            // Requires identical runtime types, so a subclass instance holding the same value is
            // not equal to a plain TBool.
            if (GetType() != p.GetType())
                return false;

            return m_value.Equals(p.m_value);
        }

        public override int GetHashCode()
        { 
            // Matches Equals by hashing only the boolean, so equal instances share a hash code.
            return m_value.GetHashCode();
        }


        #endregion
    }

    internal class StringHelper
    {
        public static string[] Split(string sOrginal, string[] collection)
        {
            // Returns null rather than an empty array for null or empty input, so callers must
            // check for null.
            if (string.IsNullOrEmpty(sOrginal))
                return null;

            // Empty pieces are dropped; for example "a,,b" split on "," gives two entries, "a" and
            // "b".
            return sOrginal.Split(collection, StringSplitOptions.RemoveEmptyEntries);
        }

    }

    #region MyTypeConverter Class

    internal class MyTypeConverter : TypeConverter
	{
    }
    #endregion

	#region CalrivoType

	#region TStringBase

    /// <summary>
    /// Provides the shared storage, truncation, size tracking and binary layout for both string
    /// types. T is the concrete subclass and is used to construct instances in the explicit cast.
    /// </summary>
    [DebuggerDisplay("Value = {m_value}")]
	internal abstract class TStringBase<T> : CalrivoType where T : TStringBase<T>, new()
	{
        #region Members

        /// <summary>
        /// Starts out empty rather than null, so CalculateSize and ToBinaryStream work on a freshly
        /// constructed instance.
        /// </summary>
        protected string m_value = string.Empty;

        #endregion

        #region constructors
        protected TStringBase() : base(0)
        {
           
        }

        protected TStringBase(string s) : base(0)
        {
            // Goes through the Value setter so that the truncation and size calculation apply to
            // constructor input as well.
            Value = s;
        }

        #endregion

        #region overridden properties
        public override Type SystemType
        {
            [DebuggerStepThrough()]
            get { return typeof(string); }
        }

        public virtual bool IsUnicode
        {
            [DebuggerStepThrough()]
            get { return false; }
        }

        /// <summary>
        /// A value of -1 means no length limit, and the Value setter checks for that value
        /// explicitly.
        /// </summary>
        public virtual int MaxLength
        {
            [DebuggerStepThrough()]
            get { return -1; }
        }
        #endregion

        #region properties
        [XmlIgnore]
        public string Value
        {
            get { return m_value; }
            set
            {
                // The value must not be null, because its Length is read here or later in
                // CalculateSize. For example, with a MaxLength of 4, "abcdef" is stored as "abcd".
                if ((MaxLength == -1) || (value.Length <= MaxLength))
                    m_value = value;
                else
                    m_value = value.Substring(0, MaxLength);

                // Keeps the cached byte size in step with the stored text after every assignment.
                CalculateSize();
            }
        }

        //the value with encoding ids
        [XmlElement(ElementName = "Value")]
        public string ValueEscaped
        {
            // XmlConvert.EncodeName escapes characters that are not allowed in XML names as
            // _xHHHH_ sequences; escaped spaces are turned back into literal spaces, so "a b"
            // serializes as "a b", while "1x" becomes "_x0031_x".
            get
            {
                //encode to valid xml
                string sEdit = System.Xml.XmlConvert.EncodeName(this.Value);

                if (sEdit != null)
                {
                    return sEdit.Replace("_x0020_", " ");
                }

                return "";
            }
            // DecodeName reverses the escapes and then assigns through Value, so truncation and
            // size recalculation still apply.
            set { this.Value = System.Xml.XmlConvert.DecodeName(value); }
        }

        #endregion

        #region Calculations
        /// <summary>
        /// Counts two bytes per character for Unicode and one for ASCII; for example "abc" gives 6
        /// or 3. The result is stored in the inherited size field as well as returned.
        /// </summary>
        public long CalculateSize()
        {
            if (IsUnicode)
                m_nSizeInBytes = 2 * m_value.Length;
            else
                m_nSizeInBytes = m_value.Length;

            return m_nSizeInBytes;

        }
        #endregion

        #region methods
        /// <summary>
        /// Assigns the field directly, bypassing the Value setter, so no MaxLength truncation is
        /// applied and the cached size is not recalculated.
        /// </summary>
        public override void ParseString(string sValue)
        {
            try
            {
                m_value = sValue;
            }
            catch (Exception e)
            {
                throw new ArgumentException("Could not parse the input string", e);
            }
        }
        #endregion

        #region serialization

        public override void ToBinaryStream(BinaryWriter writer)
        {
            // ASCII encoding replaces any character outside the 7-bit range with '?', so non-ASCII
            // text does not round-trip through a TStringA.
            Encoding enc = Encoding.ASCII;
            if (IsUnicode)
                enc = Encoding.Unicode;

            // For a Unicode string "ab" this yields four bytes, 61 00 62 00, because
            // Encoding.Unicode is UTF-16 little-endian.
            byte[] nData = enc.GetBytes(m_value);

            //write string length (bytes) as a TU32
            writer.Write((TU32)nData.Length);

            //write the encoded string bytes
            writer.Write(nData);
        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                //read the byte length (TU32) and the encoded string bytes
                uint length = reader.ReadUInt32();
                // The parser reads the length prefix back with ReadUInt32, so the writer's TU32
                // length must occupy four bytes in the same byte order. The count argument is
                // ignored.
                byte[] nData = reader.ReadBytes((int)length);
                // ReadBytes returns fewer bytes at the end of the stream instead of throwing, so a
                // short read is turned into an exception here.
                if (nData.Length != length)
                    throw new EndOfStreamException();
                // Assigns through Value, so the parsed text is truncated to MaxLength and the byte
                // size is recalculated.
                Value = (IsUnicode ? Encoding.Unicode : Encoding.ASCII).GetString(nData);
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // Marks the instance as failed before rethrowing, so callers that catch the
                // exception can still inspect Parsed.
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
        #endregion 

        #region overridden methods
        public override string ToString()
        {
                return m_value.ToString();
        }

        public override int GetHashCode()
        {
            return m_value.GetHashCode();
        }

        #endregion

        #region comparing and casting Operators

        /// <summary>
        /// Null handling mirrors the TBool operators; the non-null case is delegated to the
        /// inherited Equals.
        /// </summary>
        public static bool operator==(TStringBase<T> a, TStringBase<T> b)
        {
            if ((object)a == null)
            {
                if ((object)b != null)
                    return false;
            }
            else
                return a.Equals (b);

            return true;
        }

        public static bool operator!=(TStringBase<T> a, TStringBase<T> b)
        {
            if ((object)a == null)
            {
                if ((object)b != null)
                    return true;
            }
            else
                return !a.Equals (b);

            return false;
        }

        public static implicit operator string(TStringBase<T> other)
        {
            // Dereferences the operand, so converting a null instance throws
            // NullReferenceException.
            return other.m_value;
        }

        public static explicit operator TStringBase<T> (string other)
        {
            // Builds the concrete subclass through the new() constraint and sets the field
            // directly, so this cast applies neither truncation nor size calculation.
            T t = new T ();
            t.m_value = other;
            return t;
        }

        #endregion
    }

    #endregion

	#region TStringA
    #region class TStringA
    
    /// <summary>
    /// An ASCII string type: the base writes it as a 32-bit byte length followed by one byte per
    /// character.
    /// </summary>
    [DebuggerDisplay("Value = {m_value}")]
    [TypeConverter (typeof (TypeConverter))]
    [Data]
	internal class TStringA : TStringBase<TStringA>, ICalrivoTypeParseString
	{
		public TStringA() : base() 
		{
		}

		public TStringA(string s) : base(s)
		{
		}

        #region type properties

        public override ushort Type_Id
        {
            get { return (ushort)CalrivoTypes.CalrivoTypes_TStringA;}
        }

        public override bool IsUnicode
        {
            get { return false; }
        }

        #endregion

        #region static constructor

        public static TStringA FromBinaryStream(System.IO.BinaryReader reader)
        {
            TStringA r = new TStringA ();
            // Reads one length-prefixed string from the reader's current position, and any read or
            // length failure propagates to the caller.
            r.ParseBinaryStream (reader, 1);
            return r;
        }
        #endregion

        #region overridden methods

        public override bool Equals(object obj)
        {
            return base.Equals(obj);
        }

        public override int GetHashCode()
        {
            return base.GetHashCode();
        }

        #endregion

        #region casting

        public static implicit operator string(TStringA other)
        {
            return other.m_value;
        }

        public static implicit operator TStringA(string other)
        {
            // Uses the constructor, so, unlike the base's explicit cast, truncation and size
            // calculation apply.
            return new TStringA(other);
        }

		#endregion

		#region comparison operator
		/// <summary>
		/// These operators take the concrete type so that comparing two TStringA values binds here
		/// rather than to the generic base operator. The cast to object routes the comparison to
		/// the Equals(object) override.
		/// </summary>
		public static bool operator== (TStringA a, TStringA b)
		{
			if ((object)a == null)
			{
				if ((object)b != null)
					return false;
			}
			else
				return a.Equals((object)b);

			return true;
		}

		public static bool operator!= (TStringA a, TStringA b)
		{
			if ((object)a == null)
			{
				if ((object)b != null)
					return true;
			}
			else
				return ! a.Equals((object)b);

			return false;
		}
		#endregion

        }

    #endregion

    #endregion

	#region TStringW
    #region class TStringW
    
    /// <summary>
    /// A UTF-16 string type: the base writes it as a 32-bit byte length followed by two bytes per
    /// character.
    /// </summary>
    [DebuggerDisplay("Value = {m_value}")]
    [TypeConverter (typeof (TypeConverter))]
    [Data]
	internal class TStringW : TStringBase<TStringW>, ICalrivoTypeParseString
	{
		public TStringW() : base() 
		{
		}

		public TStringW(string s) : base(s)
		{
		}

        #region type properties

        public override ushort Type_Id
        {
            get { return (ushort) CalrivoTypes.CalrivoTypes_TStringW;}
        }

        public override bool IsUnicode
        {
            get { return true; }
        }

        #endregion

        #region casting

        public static implicit operator string(TStringW other)
        {
            return other.m_value;
        }

        public static implicit operator TStringW(string other)
        {
            return new TStringW(other);
        }
		#endregion

		#region comparison operator
		/// <summary>
		/// These mirror the TStringA operators but are typed for TStringW, so comparisons between
		/// two TStringW values bind here.
		/// </summary>
		public static bool operator== (TStringW a, TStringW b)
		{
			if ((object)a == null)
			{
				if ((object)b != null)
					return false;
			}
			else
				return a.Equals((object)b);

			return true;
		}

		public static bool operator!= (TStringW a, TStringW b)
		{
			if ((object)a == null)
			{
				if ((object)b != null)
					return true;
			}
			else
				return ! a.Equals((object)b);

			return false;
		}
		#endregion

        #region static class definition

        public static TStringW FromBinaryStream(System.IO.BinaryReader reader)
        {
            TStringW r = new TStringW ();
            // Reads one length-prefixed UTF-16 string, and a byte count that runs past the end of
            // the stream throws.
            r.ParseBinaryStream (reader, 1);
            return r;
        }
        #endregion

        #region overridden methods

        public override bool Equals(object obj)
        {
            return base.Equals(obj);
        }

        public override int GetHashCode()
        {
            return base.GetHashCode();
        }

        #endregion

        }

    #endregion

	#endregion

	#endregion

}

namespace Brimeto.Types.Devices
{
    /// <summary>
    /// An immutable pairing of an interface number and its name, both set once by the constructor.
    /// </summary>
    internal class InterfaceDefinition
    {
        private int m_InterfaceId;
        private string m_InterfaceName = string.Empty;

        public InterfaceDefinition(int interfaceId, string interfaceName)
        {
            this.m_InterfaceId = interfaceId;
            this.m_InterfaceName = interfaceName;
        }

        public int InterfaceId
        {
            get { return m_InterfaceId; }
        }


        public string InterfaceName
        {
            get { return m_InterfaceName; }
        }
    }

    internal abstract class DeviceDefinition 
    {
        public abstract Int32 DeviceType {get;}
        public abstract string DeviceName {get;}
        public abstract InterfaceDefinition[] Interfaces {get;}
    }

    internal class DeviceDefinitionGeneral : DeviceDefinition
    {
        /// <summary>
        /// Stored as a list so that interfaces can be added after construction through
        /// AddInferface.
        /// </summary>
        protected List<InterfaceDefinition> interfaces = new List<InterfaceDefinition> ();
        protected Int32 deviceType = -1;
        protected string deviceName = string.Empty;

        #region constructors

        public DeviceDefinitionGeneral (Int32 deviceType, string deviceName)
        {
            this.deviceType = deviceType;
            this.deviceName = deviceName;
        }

        public DeviceDefinitionGeneral (Int32 deviceType, string deviceName, InterfaceDefinition[] interfaces) :
            this (deviceType, deviceName)
        {
            // AddRange throws ArgumentNullException if the array is null.
            this.interfaces.AddRange (interfaces);
        }
        #endregion

        #region DeviceDefinition implementation

        public override Int32 DeviceType
        {
            [DebuggerStepThrough()]
            get	{ return deviceType; }
        }


        public override string DeviceName
        {
            [DebuggerStepThrough()]
            get	{ return deviceName; }
        }

        public override InterfaceDefinition[] Interfaces
        {
            [DebuggerStepThrough()]
            get	{ return this.interfaces.ToArray(); }
        }
        #endregion

        public void AddInferface(int interfaceId, string interfaceName)
        {
            interfaces.Add(new InterfaceDefinition(interfaceId, interfaceName));

        }
    }   

	#region CalrivoSerializeRoot

	/// <summary>
	/// Holds the parse status shared by device values, variables and functions, along with the
	/// static helpers they use to unpack objects and enums.
	/// </summary>
	internal abstract class CalrivoSerializeRoot
	{
		#region members

		ParsedStatus parsed;
		#endregion

		#region Properties

		[Browsable(false), XmlIgnore]
		public ParsedStatus Parsed
		{
			get { return parsed; }
			protected set {parsed = value; }
		}

		[Browsable(false), XmlIgnore]
		public bool ParsedOk
		{
			// True only for Complete, so any other status reads as not OK.
			get { return (this.Parsed == ParsedStatus.Complete); }
		}

		#endregion

		/// <summary>
		/// Parses one value from the reader (a count of 1).
		/// </summary>
		public void ParseBinaryStream(System.IO.BinaryReader reader)
		{
			((ICalrivoTypeSerialize)this).ParseBinaryStream(reader, 1);
		}

		#region Static methods

		/// <summary>
		/// Responsible for unboxing an object from a stream
		/// </summary>
		/// <param name="reader"></param>
		/// <returns></returns>
		public static T UnPack<T>(System.IO.BinaryReader reader)
		{
			// Left unassigned here because Globals.UnPack fills it through its out parameter.
			T myobj;
			// Parse the object from the stream
			Globals.UnPack<T>(reader, out myobj);
			// Done, so lets return the object that was created.
			return myobj;
		}

		protected static object ReadEnum<T>(System.IO.BinaryReader reader)
		{
			Type enumType = typeof(T);

			// A non-enum T returns a boxed default without reading from the stream, so the stream
			// position does not move.
			if (! enumType.GetTypeInfo().IsEnum)
				return default(T);

			// Reads exactly as many bytes as the enum's underlying type holds; for example an enum
			// based on UInt16 consumes two bytes and one based on byte consumes one.
			Type localType = Enum.GetUnderlyingType(enumType);
			if (localType == typeof(byte))
				return Enum.ToObject(enumType, reader.ReadByte());
			if (localType == typeof(sbyte))
				return Enum.ToObject(enumType, reader.ReadSByte());
			if (localType == typeof(Int16))
				return Enum.ToObject(enumType, reader.ReadInt16());
			if (localType == typeof(UInt16))
				return Enum.ToObject(enumType, reader.ReadUInt16());
			if (localType == typeof(Int32))
				return Enum.ToObject(enumType, reader.ReadInt32());
			if (localType == typeof(UInt32))
				return Enum.ToObject(enumType, reader.ReadUInt32());
			if (localType == typeof(Int64))
				return Enum.ToObject(enumType, reader.ReadInt64());
			if (localType == typeof(UInt64))
				return Enum.ToObject(enumType, reader.ReadUInt64());
			return default (T);
		}

		protected static void WriteEnum<T>(T value, BinaryWriter writer) where T : struct
		{
			// Boxes the value so that the object overload can unbox it to the underlying integer
			// type.
			WriteEnum<T>((object)value, writer);
		}

		protected static void WriteEnum<T>(object value, BinaryWriter writer)
		{
			Type enumType = typeof(T);

			// A non-enum T writes nothing, which mirrors ReadEnum reading nothing for non-enum
			// types.
			if (! enumType.GetTypeInfo().IsEnum)
				return;

			Type localType = Enum.GetUnderlyingType(enumType);
			// Unboxing a boxed enum to its underlying type is permitted by the runtime, so each
			// branch writes the same width that ReadEnum reads. A value whose boxed type does not
			// match T throws InvalidCastException.
			if (localType == typeof(byte))
				writer.Write((byte) value);
			else if (localType == typeof(sbyte))
				writer.Write((sbyte) value);
			else if (localType == typeof(Int16))
				writer.Write((Int16) value);
			else if (localType == typeof(UInt16))
				writer.Write((UInt16) value);
			else if (localType == typeof(Int32))
				writer.Write((Int32) value);
			else if (localType == typeof(UInt32))
				writer.Write((UInt32) value);
			else if (localType == typeof(Int64))
				writer.Write((Int64) value);
			else if (localType == typeof(UInt64))
				writer.Write((UInt64) value);
		}

		#endregion
	}

	#endregion

	#region DeviceValueType 

	/// <summary>
	/// The base for device value types: it supplies no-op stream methods and reference-based
	/// equality that subclasses can override.
	/// </summary>
	internal abstract class DeviceValueType : CalrivoSerializeRoot, ICalrivoTypeSerialize, IValueType
	{
		#region constructors
		protected DeviceValueType() 
		{
		}

		#endregion

		#region Abstract properties

		[Category("Static")]
		public abstract ushort Type_Id {get;}
		#endregion

		#region Virtual methods

		/// <summary>
		/// The default implementation reads nothing and leaves Parsed unchanged, so a subclass must
		/// override it to consume any data.
		/// </summary>
		public virtual void ParseBinaryStream(System.IO.BinaryReader reader, int count)
		{
		}

		public virtual void ToBinaryStream(System.IO.BinaryWriter writer)
		{
		}

		#endregion

		#region Operator Overloads

		public static bool operator== (DeviceValueType a, DeviceValueType b)
		{
			// Two nulls compare equal and a single null never does; only when both sides are
			// non-null is Equals called.
			if ((object)a == null) 
			{
				if ((object)b != null)
					return false;
				else
					return true;
			}

			if ((object)b == null)
				return false;

			return a.Equals(b);
		}

		public static bool operator != (DeviceValueType a, DeviceValueType b)
		{
			return !(a == b);
		}

		public override int GetHashCode()
		{
			// Every instance returns the same hash code, so hash-based collections place them all
			// in one bucket. This stays consistent with whatever Equals a subclass defines.
			return 0;
		}

		public override bool Equals(object obj)
		{
			// CalrivoSerializeRoot does not override Equals, so without a subclass override this
			// comparison is by reference.
			return base.Equals(obj);
		}

		#endregion

        public static T ParseByteArray<T>(byte[] data) where T : DeviceValueType, new() 
        {

            MemoryStream ms = new MemoryStream(data);
            BinaryReader br = new BinaryReader(ms);

            T t = new T();
            // The full array length is passed as the count; for example a 6-byte array gives a
            // count of 6. The reader starts at offset zero.
            t.ParseBinaryStream(br, data.Length);
            return t;

        }

    }
	#endregion

	#region VariableType 
	/// <summary>
	/// The base for variables, which adds a variable number, an interface number and a category to
	/// the same parse and equality scaffolding used by DeviceValueType.
	/// </summary>
	internal abstract class VariableType : CalrivoSerializeRoot, ICalrivoTypeSerialize, IVariableType
	{
		#region constructors
		protected VariableType () 
		{
		}

		#endregion

		#region Abstract properties

		[Category("Static")]
		public abstract ushort Variable_Id {get;}

		[Category("Static")]
		public abstract byte Func_InterfaceId {get;}

		[Category("Static")]
		public abstract ushort Category {get;}
		#endregion

		#region Abstract methods

		/// <summary>
		/// Reads nothing by default, and Parsed stays unchanged unless a subclass overrides this
		/// method.
		/// </summary>
		public virtual void ParseBinaryStream(System.IO.BinaryReader reader, int count)
		{
		}

		public virtual void ToBinaryStream(System.IO.BinaryWriter writer)
		{
		}
		#endregion


		#region Operator Overloads
		public static bool operator== (VariableType a, VariableType b)
		{
			if ((object)a == null) 
			{
				if ((object)b != null)
					return false;
				else
					return true;
			}

			if ((object)b == null)
				return false;

			return a.Equals(b);
		}

		public static bool operator != (VariableType a, VariableType b)
		{
			return !(a == b);
		}

		public override int GetHashCode()
		{
			// A constant hash code, which is consistent with any Equals override, as in
			// DeviceValueType.
			return 0;
		}

		public override bool Equals(object obj)
		{
			return base.Equals(obj);
		}

		#endregion

        public static T ParseByteArray<T>(byte[] data) where T : VariableType, new()
        {

            MemoryStream ms = new MemoryStream(data);
            BinaryReader br = new BinaryReader(ms);

            T t = new T();
            // Passes the whole array length as the count, just like
            // DeviceValueType.ParseByteArray.
            t.ParseBinaryStream(br, data.Length);
            return t;

        }
    }
	#endregion

	#region DeviceFuncBase (abstract)

    /// <summary>
    /// The base for device functions, which carries an optional owner object together with abstract
    /// identifiers and a message type for each concrete function.
    /// </summary>
    internal abstract class DeviceFuncBase : CalrivoSerializeRoot, ICalrivoTypeSerialize, ICalrivoTypeFIMessage
	{
		#region members

		/// <summary>
		/// Typed as object and assignable at any time through Func_Owner; nothing in this class
		/// reads it.
		/// </summary>
		protected object owner;

		#endregion
		#region constructors

		public DeviceFuncBase () 
		{
		}

		public DeviceFuncBase (object owner)
		{
			this.owner = owner;
		}

		#endregion

		#region Abstract properties

		[Browsable(false), DefaultValue(false)]
		public abstract bool IsInternal {get;}

		[Browsable(false), Category("Static")]
		public abstract CalrivoFIMessageType MessageType {get;}

		[Category("Static")]
		public abstract byte Func_Id {get;}

		[Category("Static")]
		public abstract string Func_Name {get;}

		[Category("Static")]
		public abstract byte Func_InterfaceId {get;}

		#endregion

		#region implemented properties
		[Browsable(false)]
		public object Func_Owner
		{
			get {return owner; }
			set { owner = value; }
		}

		#endregion

		#region virtual methods
		public override string ToString()
		{
			// Reports the runtime class name, so each concrete function shows up by its own name.
			return this.GetType().Name;
		}

		#endregion


		#region Operator Overloads
		public static bool operator== (DeviceFuncBase a, DeviceFuncBase b)
		{
			if ((object)a == null) 
			{
				if ((object)b != null)
					return false;
				else
					return true;
			}

			if ((object)b == null)
				return false;

			return a.Equals(b);
		}

		public static bool operator != (DeviceFuncBase a, DeviceFuncBase b)
		{
			return !(a == b);
		}

		public override int GetHashCode()
		{
			// Constant for the same reason as in the other roots, which keeps hashing consistent
			// with any subclass Equals.
			return 0;
		}

		public override bool Equals(object obj)
		{
			return base.Equals(obj);
		}

		#endregion

		#region virtual methods
		/// <summary>
		/// A no-op default, so functions without a payload need not override it.
		/// </summary>
		public virtual void ParseBinaryStream(System.IO.BinaryReader reader, int count)
		{
		}

		public virtual void ToBinaryStream(System.IO.BinaryWriter writer)
		{
		}

		#endregion

    } 

	#endregion

	#region DeviceRequestBase
    /// <summary>
    /// Abstract class for defining device methods
    /// </summary>
    internal abstract class DeviceMethodBase : DeviceFuncBase
    {
        /// <summary>
        /// Abstract property for Default timeout
        /// </summary>
        public abstract TU16 DefaultTimeOut { get; }
    }

    #endregion

	#region DeviceRequest<T>

	internal abstract class DeviceRequest<T> : DeviceMethodBase, IRequestData, IFunctionBase
	{
		[Browsable(false)]
		public override CalrivoFIMessageType MessageType
		{
			// Fixed for every request type, so subclasses only supply the identifiers, the name
			// and the timeout.
			get { return CalrivoFIMessageType.Request; }
		}

		/// <summary>
		/// Responsible for unboxing an object from a stream
		/// </summary>
		/// <param name="reader"></param>
		/// <returns></returns>
		public static new T UnPack(System.IO.BinaryReader reader)
		{
			// Hides the inherited generic UnPack with a version already bound to T, and the work
			// is delegated to Globals.UnPack through the root helper.
			return (T) CalrivoSerializeRoot.UnPack<T>  (reader);
		}
	}

	#endregion

}
