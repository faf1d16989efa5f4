using System;
using System.ComponentModel;
using System.Diagnostics;
using System.Globalization;
using System.IO;
using System.Xml.Serialization;
using Brimeto.Types.Devices;

// The fixed-size XNP primitives: each one holds a value of its system type and is written to the
// wire little-endian in its natural size (BinaryWriter's layout), as TBool in XNPDataTypes.cs is.
namespace Brimeto.Types
{
    /// <summary>
    /// Base of the XNP wire types (TBool, the numbers, the strings, TBlob): value types of their
    /// own, with their size in bytes, the matching system type, and the stream and string parsing
    /// every type implements.
    /// </summary>
    internal abstract class CalrivoType : DeviceValueType, ICalrivoTypeParseString
    {
        protected long m_nSizeInBytes;

        protected CalrivoType(long sizeInBytes)
        {
            m_nSizeInBytes = sizeInBytes;
        }

        [Browsable(false), XmlIgnore]
        public long SizeInBytes
        {
            get { return m_nSizeInBytes; }
        }

        [Browsable(false), XmlIgnore]
        public abstract Type SystemType { get; }

        public abstract override void ToBinaryStream(BinaryWriter writer);
        public abstract override void ParseBinaryStream(BinaryReader reader, int count);
        public abstract void ParseString(string value);
    }

    [DebuggerDisplay("Value = {m_value}")]
    [Data]
    internal class TU8 : CalrivoType, ICalrivoTypeParseString, IEquatable<TU8>
    {
        protected byte m_value;

        public TU8() : base(1)
        {
        }

        public TU8(byte value) : base(1)
        {
            m_value = value;
        }

        public override ushort Type_Id
        {
            get { return (ushort)CalrivoTypes.CalrivoTypes_TU8; }
        }

        public override Type SystemType
        {
            get { return typeof(byte); }
        }

        [Browsable(false)]
        [XmlAttribute(AttributeName = "Value")]
        public byte Value
        {
            get { return m_value; }
            set { m_value = value; }
        }

        public override void ToBinaryStream(BinaryWriter writer)
        {
            writer.Write(m_value);
        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                m_value = reader.ReadByte();
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }

        public override void ParseString(string sValue)
        {
            try
            {
                m_value = byte.Parse(sValue.Trim(), CultureInfo.InvariantCulture);
            }
            catch (Exception e)
            {
                throw new ArgumentException("Could not parse the input string", e);
            }
        }

        public static TU8 FromBinaryStream(BinaryReader reader)
        {
            TU8 value = new TU8();
            value.ParseBinaryStream(reader, 1);
            return value;
        }

        public static implicit operator byte(TU8 other)
        {
            return other.m_value;
        }

        public static implicit operator TU8(byte other)
        {
            return new TU8(other);
        }

        public static explicit operator sbyte(TU8 other)
        {
            return (sbyte)other.m_value;
        }

        public static explicit operator TU8(sbyte other)
        {
            return new TU8((byte)other);
        }

        public static explicit operator short(TU8 other)
        {
            return (short)other.m_value;
        }

        public static explicit operator TU8(short other)
        {
            return new TU8((byte)other);
        }

        public static explicit operator ushort(TU8 other)
        {
            return (ushort)other.m_value;
        }

        public static explicit operator TU8(ushort other)
        {
            return new TU8((byte)other);
        }

        public static explicit operator int(TU8 other)
        {
            return (int)other.m_value;
        }

        public static explicit operator TU8(int other)
        {
            return new TU8((byte)other);
        }

        public static explicit operator uint(TU8 other)
        {
            return (uint)other.m_value;
        }

        public static explicit operator TU8(uint other)
        {
            return new TU8((byte)other);
        }

        public static explicit operator long(TU8 other)
        {
            return (long)other.m_value;
        }

        public static explicit operator TU8(long other)
        {
            return new TU8((byte)other);
        }

        public static explicit operator ulong(TU8 other)
        {
            return (ulong)other.m_value;
        }

        public static explicit operator TU8(ulong other)
        {
            return new TU8((byte)other);
        }

        public static explicit operator float(TU8 other)
        {
            return (float)other.m_value;
        }

        public static explicit operator TU8(float other)
        {
            return new TU8((byte)other);
        }

        public static explicit operator double(TU8 other)
        {
            return (double)other.m_value;
        }

        public static explicit operator TU8(double other)
        {
            return new TU8((byte)other);
        }

        public static bool operator ==(TU8 a, TU8 b)
        {
            if ((object)a == null)
                return (object)b == null;
            return a.Equals(b);
        }

        public static bool operator !=(TU8 a, TU8 b)
        {
            return !(a == b);
        }

        public bool Equals(TU8 other)
        {
            if ((object)other == null)
                return false;
            return m_value.Equals(other.m_value);
        }

        public override bool Equals(object obj)
        {
            return Equals(obj as TU8);
        }

        public override int GetHashCode()
        {
            return m_value.GetHashCode();
        }

        public override string ToString()
        {
            return m_value.ToString(CultureInfo.InvariantCulture);
        }
    }

    [DebuggerDisplay("Value = {m_value}")]
    [Data]
    internal class TS8 : CalrivoType, ICalrivoTypeParseString, IEquatable<TS8>
    {
        protected sbyte m_value;

        public TS8() : base(1)
        {
        }

        public TS8(sbyte value) : base(1)
        {
            m_value = value;
        }

        public override ushort Type_Id
        {
            get { return (ushort)CalrivoTypes.CalrivoTypes_TS8; }
        }

        public override Type SystemType
        {
            get { return typeof(sbyte); }
        }

        [Browsable(false)]
        [XmlAttribute(AttributeName = "Value")]
        public sbyte Value
        {
            get { return m_value; }
            set { m_value = value; }
        }

        public override void ToBinaryStream(BinaryWriter writer)
        {
            writer.Write(m_value);
        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                m_value = reader.ReadSByte();
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }

        public override void ParseString(string sValue)
        {
            try
            {
                m_value = sbyte.Parse(sValue.Trim(), CultureInfo.InvariantCulture);
            }
            catch (Exception e)
            {
                throw new ArgumentException("Could not parse the input string", e);
            }
        }

        public static TS8 FromBinaryStream(BinaryReader reader)
        {
            TS8 value = new TS8();
            value.ParseBinaryStream(reader, 1);
            return value;
        }

        public static implicit operator sbyte(TS8 other)
        {
            return other.m_value;
        }

        public static implicit operator TS8(sbyte other)
        {
            return new TS8(other);
        }

        public static explicit operator byte(TS8 other)
        {
            return (byte)other.m_value;
        }

        public static explicit operator TS8(byte other)
        {
            return new TS8((sbyte)other);
        }

        public static explicit operator short(TS8 other)
        {
            return (short)other.m_value;
        }

        public static explicit operator TS8(short other)
        {
            return new TS8((sbyte)other);
        }

        public static explicit operator ushort(TS8 other)
        {
            return (ushort)other.m_value;
        }

        public static explicit operator TS8(ushort other)
        {
            return new TS8((sbyte)other);
        }

        public static explicit operator int(TS8 other)
        {
            return (int)other.m_value;
        }

        public static explicit operator TS8(int other)
        {
            return new TS8((sbyte)other);
        }

        public static explicit operator uint(TS8 other)
        {
            return (uint)other.m_value;
        }

        public static explicit operator TS8(uint other)
        {
            return new TS8((sbyte)other);
        }

        public static explicit operator long(TS8 other)
        {
            return (long)other.m_value;
        }

        public static explicit operator TS8(long other)
        {
            return new TS8((sbyte)other);
        }

        public static explicit operator ulong(TS8 other)
        {
            return (ulong)other.m_value;
        }

        public static explicit operator TS8(ulong other)
        {
            return new TS8((sbyte)other);
        }

        public static explicit operator float(TS8 other)
        {
            return (float)other.m_value;
        }

        public static explicit operator TS8(float other)
        {
            return new TS8((sbyte)other);
        }

        public static explicit operator double(TS8 other)
        {
            return (double)other.m_value;
        }

        public static explicit operator TS8(double other)
        {
            return new TS8((sbyte)other);
        }

        public static bool operator ==(TS8 a, TS8 b)
        {
            if ((object)a == null)
                return (object)b == null;
            return a.Equals(b);
        }

        public static bool operator !=(TS8 a, TS8 b)
        {
            return !(a == b);
        }

        public bool Equals(TS8 other)
        {
            if ((object)other == null)
                return false;
            return m_value.Equals(other.m_value);
        }

        public override bool Equals(object obj)
        {
            return Equals(obj as TS8);
        }

        public override int GetHashCode()
        {
            return m_value.GetHashCode();
        }

        public override string ToString()
        {
            return m_value.ToString(CultureInfo.InvariantCulture);
        }
    }

    [DebuggerDisplay("Value = {m_value}")]
    [Data]
    internal class TU16 : CalrivoType, ICalrivoTypeParseString, IEquatable<TU16>
    {
        protected ushort m_value;

        public TU16() : base(2)
        {
        }

        public TU16(ushort value) : base(2)
        {
            m_value = value;
        }

        public override ushort Type_Id
        {
            get { return (ushort)CalrivoTypes.CalrivoTypes_TU16; }
        }

        public override Type SystemType
        {
            get { return typeof(ushort); }
        }

        [Browsable(false)]
        [XmlAttribute(AttributeName = "Value")]
        public ushort Value
        {
            get { return m_value; }
            set { m_value = value; }
        }

        public override void ToBinaryStream(BinaryWriter writer)
        {
            writer.Write(m_value);
        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                m_value = reader.ReadUInt16();
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }

        public override void ParseString(string sValue)
        {
            try
            {
                m_value = ushort.Parse(sValue.Trim(), CultureInfo.InvariantCulture);
            }
            catch (Exception e)
            {
                throw new ArgumentException("Could not parse the input string", e);
            }
        }

        public static TU16 FromBinaryStream(BinaryReader reader)
        {
            TU16 value = new TU16();
            value.ParseBinaryStream(reader, 1);
            return value;
        }

        public static implicit operator ushort(TU16 other)
        {
            return other.m_value;
        }

        public static implicit operator TU16(ushort other)
        {
            return new TU16(other);
        }

        public static explicit operator byte(TU16 other)
        {
            return (byte)other.m_value;
        }

        public static explicit operator TU16(byte other)
        {
            return new TU16((ushort)other);
        }

        public static explicit operator sbyte(TU16 other)
        {
            return (sbyte)other.m_value;
        }

        public static explicit operator TU16(sbyte other)
        {
            return new TU16((ushort)other);
        }

        public static explicit operator short(TU16 other)
        {
            return (short)other.m_value;
        }

        public static explicit operator TU16(short other)
        {
            return new TU16((ushort)other);
        }

        public static explicit operator int(TU16 other)
        {
            return (int)other.m_value;
        }

        public static explicit operator TU16(int other)
        {
            return new TU16((ushort)other);
        }

        public static explicit operator uint(TU16 other)
        {
            return (uint)other.m_value;
        }

        public static explicit operator TU16(uint other)
        {
            return new TU16((ushort)other);
        }

        public static explicit operator long(TU16 other)
        {
            return (long)other.m_value;
        }

        public static explicit operator TU16(long other)
        {
            return new TU16((ushort)other);
        }

        public static explicit operator ulong(TU16 other)
        {
            return (ulong)other.m_value;
        }

        public static explicit operator TU16(ulong other)
        {
            return new TU16((ushort)other);
        }

        public static explicit operator float(TU16 other)
        {
            return (float)other.m_value;
        }

        public static explicit operator TU16(float other)
        {
            return new TU16((ushort)other);
        }

        public static explicit operator double(TU16 other)
        {
            return (double)other.m_value;
        }

        public static explicit operator TU16(double other)
        {
            return new TU16((ushort)other);
        }

        public static bool operator ==(TU16 a, TU16 b)
        {
            if ((object)a == null)
                return (object)b == null;
            return a.Equals(b);
        }

        public static bool operator !=(TU16 a, TU16 b)
        {
            return !(a == b);
        }

        public bool Equals(TU16 other)
        {
            if ((object)other == null)
                return false;
            return m_value.Equals(other.m_value);
        }

        public override bool Equals(object obj)
        {
            return Equals(obj as TU16);
        }

        public override int GetHashCode()
        {
            return m_value.GetHashCode();
        }

        public override string ToString()
        {
            return m_value.ToString(CultureInfo.InvariantCulture);
        }
    }

    [DebuggerDisplay("Value = {m_value}")]
    [Data]
    internal class TS16 : CalrivoType, ICalrivoTypeParseString, IEquatable<TS16>
    {
        protected short m_value;

        public TS16() : base(2)
        {
        }

        public TS16(short value) : base(2)
        {
            m_value = value;
        }

        public override ushort Type_Id
        {
            get { return (ushort)CalrivoTypes.CalrivoTypes_TS16; }
        }

        public override Type SystemType
        {
            get { return typeof(short); }
        }

        [Browsable(false)]
        [XmlAttribute(AttributeName = "Value")]
        public short Value
        {
            get { return m_value; }
            set { m_value = value; }
        }

        public override void ToBinaryStream(BinaryWriter writer)
        {
            writer.Write(m_value);
        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                m_value = reader.ReadInt16();
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }

        public override void ParseString(string sValue)
        {
            try
            {
                m_value = short.Parse(sValue.Trim(), CultureInfo.InvariantCulture);
            }
            catch (Exception e)
            {
                throw new ArgumentException("Could not parse the input string", e);
            }
        }

        public static TS16 FromBinaryStream(BinaryReader reader)
        {
            TS16 value = new TS16();
            value.ParseBinaryStream(reader, 1);
            return value;
        }

        public static implicit operator short(TS16 other)
        {
            return other.m_value;
        }

        public static implicit operator TS16(short other)
        {
            return new TS16(other);
        }

        public static explicit operator byte(TS16 other)
        {
            return (byte)other.m_value;
        }

        public static explicit operator TS16(byte other)
        {
            return new TS16((short)other);
        }

        public static explicit operator sbyte(TS16 other)
        {
            return (sbyte)other.m_value;
        }

        public static explicit operator TS16(sbyte other)
        {
            return new TS16((short)other);
        }

        public static explicit operator ushort(TS16 other)
        {
            return (ushort)other.m_value;
        }

        public static explicit operator TS16(ushort other)
        {
            return new TS16((short)other);
        }

        public static explicit operator int(TS16 other)
        {
            return (int)other.m_value;
        }

        public static explicit operator TS16(int other)
        {
            return new TS16((short)other);
        }

        public static explicit operator uint(TS16 other)
        {
            return (uint)other.m_value;
        }

        public static explicit operator TS16(uint other)
        {
            return new TS16((short)other);
        }

        public static explicit operator long(TS16 other)
        {
            return (long)other.m_value;
        }

        public static explicit operator TS16(long other)
        {
            return new TS16((short)other);
        }

        public static explicit operator ulong(TS16 other)
        {
            return (ulong)other.m_value;
        }

        public static explicit operator TS16(ulong other)
        {
            return new TS16((short)other);
        }

        public static explicit operator float(TS16 other)
        {
            return (float)other.m_value;
        }

        public static explicit operator TS16(float other)
        {
            return new TS16((short)other);
        }

        public static explicit operator double(TS16 other)
        {
            return (double)other.m_value;
        }

        public static explicit operator TS16(double other)
        {
            return new TS16((short)other);
        }

        public static bool operator ==(TS16 a, TS16 b)
        {
            if ((object)a == null)
                return (object)b == null;
            return a.Equals(b);
        }

        public static bool operator !=(TS16 a, TS16 b)
        {
            return !(a == b);
        }

        public bool Equals(TS16 other)
        {
            if ((object)other == null)
                return false;
            return m_value.Equals(other.m_value);
        }

        public override bool Equals(object obj)
        {
            return Equals(obj as TS16);
        }

        public override int GetHashCode()
        {
            return m_value.GetHashCode();
        }

        public override string ToString()
        {
            return m_value.ToString(CultureInfo.InvariantCulture);
        }
    }

    [DebuggerDisplay("Value = {m_value}")]
    [Data]
    internal class TU32 : CalrivoType, ICalrivoTypeParseString, IEquatable<TU32>
    {
        protected uint m_value;

        public TU32() : base(4)
        {
        }

        public TU32(uint value) : base(4)
        {
            m_value = value;
        }

        public override ushort Type_Id
        {
            get { return (ushort)CalrivoTypes.CalrivoTypes_TU32; }
        }

        public override Type SystemType
        {
            get { return typeof(uint); }
        }

        [Browsable(false)]
        [XmlAttribute(AttributeName = "Value")]
        public uint Value
        {
            get { return m_value; }
            set { m_value = value; }
        }

        public override void ToBinaryStream(BinaryWriter writer)
        {
            writer.Write(m_value);
        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                m_value = reader.ReadUInt32();
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }

        public override void ParseString(string sValue)
        {
            try
            {
                m_value = uint.Parse(sValue.Trim(), CultureInfo.InvariantCulture);
            }
            catch (Exception e)
            {
                throw new ArgumentException("Could not parse the input string", e);
            }
        }

        public static TU32 FromBinaryStream(BinaryReader reader)
        {
            TU32 value = new TU32();
            value.ParseBinaryStream(reader, 1);
            return value;
        }

        public static implicit operator uint(TU32 other)
        {
            return other.m_value;
        }

        public static implicit operator TU32(uint other)
        {
            return new TU32(other);
        }

        public static explicit operator byte(TU32 other)
        {
            return (byte)other.m_value;
        }

        public static explicit operator TU32(byte other)
        {
            return new TU32((uint)other);
        }

        public static explicit operator sbyte(TU32 other)
        {
            return (sbyte)other.m_value;
        }

        public static explicit operator TU32(sbyte other)
        {
            return new TU32((uint)other);
        }

        public static explicit operator short(TU32 other)
        {
            return (short)other.m_value;
        }

        public static explicit operator TU32(short other)
        {
            return new TU32((uint)other);
        }

        public static explicit operator ushort(TU32 other)
        {
            return (ushort)other.m_value;
        }

        public static explicit operator TU32(ushort other)
        {
            return new TU32((uint)other);
        }

        public static explicit operator int(TU32 other)
        {
            return (int)other.m_value;
        }

        public static explicit operator TU32(int other)
        {
            return new TU32((uint)other);
        }

        public static explicit operator long(TU32 other)
        {
            return (long)other.m_value;
        }

        public static explicit operator TU32(long other)
        {
            return new TU32((uint)other);
        }

        public static explicit operator ulong(TU32 other)
        {
            return (ulong)other.m_value;
        }

        public static explicit operator TU32(ulong other)
        {
            return new TU32((uint)other);
        }

        public static explicit operator float(TU32 other)
        {
            return (float)other.m_value;
        }

        public static explicit operator TU32(float other)
        {
            return new TU32((uint)other);
        }

        public static explicit operator double(TU32 other)
        {
            return (double)other.m_value;
        }

        public static explicit operator TU32(double other)
        {
            return new TU32((uint)other);
        }

        public static bool operator ==(TU32 a, TU32 b)
        {
            if ((object)a == null)
                return (object)b == null;
            return a.Equals(b);
        }

        public static bool operator !=(TU32 a, TU32 b)
        {
            return !(a == b);
        }

        public bool Equals(TU32 other)
        {
            if ((object)other == null)
                return false;
            return m_value.Equals(other.m_value);
        }

        public override bool Equals(object obj)
        {
            return Equals(obj as TU32);
        }

        public override int GetHashCode()
        {
            return m_value.GetHashCode();
        }

        public override string ToString()
        {
            return m_value.ToString(CultureInfo.InvariantCulture);
        }
    }

    [DebuggerDisplay("Value = {m_value}")]
    [Data]
    internal class TS32 : CalrivoType, ICalrivoTypeParseString, IEquatable<TS32>
    {
        protected int m_value;

        public TS32() : base(4)
        {
        }

        public TS32(int value) : base(4)
        {
            m_value = value;
        }

        public override ushort Type_Id
        {
            get { return (ushort)CalrivoTypes.CalrivoTypes_TS32; }
        }

        public override Type SystemType
        {
            get { return typeof(int); }
        }

        [Browsable(false)]
        [XmlAttribute(AttributeName = "Value")]
        public int Value
        {
            get { return m_value; }
            set { m_value = value; }
        }

        public override void ToBinaryStream(BinaryWriter writer)
        {
            writer.Write(m_value);
        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                m_value = reader.ReadInt32();
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }

        public override void ParseString(string sValue)
        {
            try
            {
                m_value = int.Parse(sValue.Trim(), CultureInfo.InvariantCulture);
            }
            catch (Exception e)
            {
                throw new ArgumentException("Could not parse the input string", e);
            }
        }

        public static TS32 FromBinaryStream(BinaryReader reader)
        {
            TS32 value = new TS32();
            value.ParseBinaryStream(reader, 1);
            return value;
        }

        public static implicit operator int(TS32 other)
        {
            return other.m_value;
        }

        public static implicit operator TS32(int other)
        {
            return new TS32(other);
        }

        public static explicit operator byte(TS32 other)
        {
            return (byte)other.m_value;
        }

        public static explicit operator TS32(byte other)
        {
            return new TS32((int)other);
        }

        public static explicit operator sbyte(TS32 other)
        {
            return (sbyte)other.m_value;
        }

        public static explicit operator TS32(sbyte other)
        {
            return new TS32((int)other);
        }

        public static explicit operator short(TS32 other)
        {
            return (short)other.m_value;
        }

        public static explicit operator TS32(short other)
        {
            return new TS32((int)other);
        }

        public static explicit operator ushort(TS32 other)
        {
            return (ushort)other.m_value;
        }

        public static explicit operator TS32(ushort other)
        {
            return new TS32((int)other);
        }

        public static explicit operator uint(TS32 other)
        {
            return (uint)other.m_value;
        }

        public static explicit operator TS32(uint other)
        {
            return new TS32((int)other);
        }

        public static explicit operator long(TS32 other)
        {
            return (long)other.m_value;
        }

        public static explicit operator TS32(long other)
        {
            return new TS32((int)other);
        }

        public static explicit operator ulong(TS32 other)
        {
            return (ulong)other.m_value;
        }

        public static explicit operator TS32(ulong other)
        {
            return new TS32((int)other);
        }

        public static explicit operator float(TS32 other)
        {
            return (float)other.m_value;
        }

        public static explicit operator TS32(float other)
        {
            return new TS32((int)other);
        }

        public static explicit operator double(TS32 other)
        {
            return (double)other.m_value;
        }

        public static explicit operator TS32(double other)
        {
            return new TS32((int)other);
        }

        public static bool operator ==(TS32 a, TS32 b)
        {
            if ((object)a == null)
                return (object)b == null;
            return a.Equals(b);
        }

        public static bool operator !=(TS32 a, TS32 b)
        {
            return !(a == b);
        }

        public bool Equals(TS32 other)
        {
            if ((object)other == null)
                return false;
            return m_value.Equals(other.m_value);
        }

        public override bool Equals(object obj)
        {
            return Equals(obj as TS32);
        }

        public override int GetHashCode()
        {
            return m_value.GetHashCode();
        }

        public override string ToString()
        {
            return m_value.ToString(CultureInfo.InvariantCulture);
        }
    }

    [DebuggerDisplay("Value = {m_value}")]
    [Data]
    internal class TU64 : CalrivoType, ICalrivoTypeParseString, IEquatable<TU64>
    {
        protected ulong m_value;

        public TU64() : base(8)
        {
        }

        public TU64(ulong value) : base(8)
        {
            m_value = value;
        }

        public override ushort Type_Id
        {
            get { return (ushort)CalrivoTypes.CalrivoTypes_TU64; }
        }

        public override Type SystemType
        {
            get { return typeof(ulong); }
        }

        [Browsable(false)]
        [XmlAttribute(AttributeName = "Value")]
        public ulong Value
        {
            get { return m_value; }
            set { m_value = value; }
        }

        public override void ToBinaryStream(BinaryWriter writer)
        {
            writer.Write(m_value);
        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                m_value = reader.ReadUInt64();
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }

        public override void ParseString(string sValue)
        {
            try
            {
                m_value = ulong.Parse(sValue.Trim(), CultureInfo.InvariantCulture);
            }
            catch (Exception e)
            {
                throw new ArgumentException("Could not parse the input string", e);
            }
        }

        public static TU64 FromBinaryStream(BinaryReader reader)
        {
            TU64 value = new TU64();
            value.ParseBinaryStream(reader, 1);
            return value;
        }

        public static implicit operator ulong(TU64 other)
        {
            return other.m_value;
        }

        public static implicit operator TU64(ulong other)
        {
            return new TU64(other);
        }

        public static explicit operator byte(TU64 other)
        {
            return (byte)other.m_value;
        }

        public static explicit operator TU64(byte other)
        {
            return new TU64((ulong)other);
        }

        public static explicit operator sbyte(TU64 other)
        {
            return (sbyte)other.m_value;
        }

        public static explicit operator TU64(sbyte other)
        {
            return new TU64((ulong)other);
        }

        public static explicit operator short(TU64 other)
        {
            return (short)other.m_value;
        }

        public static explicit operator TU64(short other)
        {
            return new TU64((ulong)other);
        }

        public static explicit operator ushort(TU64 other)
        {
            return (ushort)other.m_value;
        }

        public static explicit operator TU64(ushort other)
        {
            return new TU64((ulong)other);
        }

        public static explicit operator int(TU64 other)
        {
            return (int)other.m_value;
        }

        public static explicit operator TU64(int other)
        {
            return new TU64((ulong)other);
        }

        public static explicit operator uint(TU64 other)
        {
            return (uint)other.m_value;
        }

        public static explicit operator TU64(uint other)
        {
            return new TU64((ulong)other);
        }

        public static explicit operator long(TU64 other)
        {
            return (long)other.m_value;
        }

        public static explicit operator TU64(long other)
        {
            return new TU64((ulong)other);
        }

        public static explicit operator float(TU64 other)
        {
            return (float)other.m_value;
        }

        public static explicit operator TU64(float other)
        {
            return new TU64((ulong)other);
        }

        public static explicit operator double(TU64 other)
        {
            return (double)other.m_value;
        }

        public static explicit operator TU64(double other)
        {
            return new TU64((ulong)other);
        }

        public static bool operator ==(TU64 a, TU64 b)
        {
            if ((object)a == null)
                return (object)b == null;
            return a.Equals(b);
        }

        public static bool operator !=(TU64 a, TU64 b)
        {
            return !(a == b);
        }

        public bool Equals(TU64 other)
        {
            if ((object)other == null)
                return false;
            return m_value.Equals(other.m_value);
        }

        public override bool Equals(object obj)
        {
            return Equals(obj as TU64);
        }

        public override int GetHashCode()
        {
            return m_value.GetHashCode();
        }

        public override string ToString()
        {
            return m_value.ToString(CultureInfo.InvariantCulture);
        }
    }

    [DebuggerDisplay("Value = {m_value}")]
    [Data]
    internal class TS64 : CalrivoType, ICalrivoTypeParseString, IEquatable<TS64>
    {
        protected long m_value;

        public TS64() : base(8)
        {
        }

        public TS64(long value) : base(8)
        {
            m_value = value;
        }

        public override ushort Type_Id
        {
            get { return (ushort)CalrivoTypes.CalrivoTypes_TS64; }
        }

        public override Type SystemType
        {
            get { return typeof(long); }
        }

        [Browsable(false)]
        [XmlAttribute(AttributeName = "Value")]
        public long Value
        {
            get { return m_value; }
            set { m_value = value; }
        }

        public override void ToBinaryStream(BinaryWriter writer)
        {
            writer.Write(m_value);
        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                m_value = reader.ReadInt64();
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }

        public override void ParseString(string sValue)
        {
            try
            {
                m_value = long.Parse(sValue.Trim(), CultureInfo.InvariantCulture);
            }
            catch (Exception e)
            {
                throw new ArgumentException("Could not parse the input string", e);
            }
        }

        public static TS64 FromBinaryStream(BinaryReader reader)
        {
            TS64 value = new TS64();
            value.ParseBinaryStream(reader, 1);
            return value;
        }

        public static implicit operator long(TS64 other)
        {
            return other.m_value;
        }

        public static implicit operator TS64(long other)
        {
            return new TS64(other);
        }

        public static explicit operator byte(TS64 other)
        {
            return (byte)other.m_value;
        }

        public static explicit operator TS64(byte other)
        {
            return new TS64((long)other);
        }

        public static explicit operator sbyte(TS64 other)
        {
            return (sbyte)other.m_value;
        }

        public static explicit operator TS64(sbyte other)
        {
            return new TS64((long)other);
        }

        public static explicit operator short(TS64 other)
        {
            return (short)other.m_value;
        }

        public static explicit operator TS64(short other)
        {
            return new TS64((long)other);
        }

        public static explicit operator ushort(TS64 other)
        {
            return (ushort)other.m_value;
        }

        public static explicit operator TS64(ushort other)
        {
            return new TS64((long)other);
        }

        public static explicit operator int(TS64 other)
        {
            return (int)other.m_value;
        }

        public static explicit operator TS64(int other)
        {
            return new TS64((long)other);
        }

        public static explicit operator uint(TS64 other)
        {
            return (uint)other.m_value;
        }

        public static explicit operator TS64(uint other)
        {
            return new TS64((long)other);
        }

        public static explicit operator ulong(TS64 other)
        {
            return (ulong)other.m_value;
        }

        public static explicit operator TS64(ulong other)
        {
            return new TS64((long)other);
        }

        public static explicit operator float(TS64 other)
        {
            return (float)other.m_value;
        }

        public static explicit operator TS64(float other)
        {
            return new TS64((long)other);
        }

        public static explicit operator double(TS64 other)
        {
            return (double)other.m_value;
        }

        public static explicit operator TS64(double other)
        {
            return new TS64((long)other);
        }

        public static bool operator ==(TS64 a, TS64 b)
        {
            if ((object)a == null)
                return (object)b == null;
            return a.Equals(b);
        }

        public static bool operator !=(TS64 a, TS64 b)
        {
            return !(a == b);
        }

        public bool Equals(TS64 other)
        {
            if ((object)other == null)
                return false;
            return m_value.Equals(other.m_value);
        }

        public override bool Equals(object obj)
        {
            return Equals(obj as TS64);
        }

        public override int GetHashCode()
        {
            return m_value.GetHashCode();
        }

        public override string ToString()
        {
            return m_value.ToString(CultureInfo.InvariantCulture);
        }
    }

    [DebuggerDisplay("Value = {m_value}")]
    [Data]
    internal class TD32 : CalrivoType, ICalrivoTypeParseString, IEquatable<TD32>
    {
        protected float m_value;

        public TD32() : base(4)
        {
        }

        public TD32(float value) : base(4)
        {
            m_value = value;
        }

        public override ushort Type_Id
        {
            get { return (ushort)CalrivoTypes.CalrivoTypes_TD32; }
        }

        public override Type SystemType
        {
            get { return typeof(float); }
        }

        [Browsable(false)]
        [XmlAttribute(AttributeName = "Value")]
        public float Value
        {
            get { return m_value; }
            set { m_value = value; }
        }

        public override void ToBinaryStream(BinaryWriter writer)
        {
            writer.Write(m_value);
        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                m_value = reader.ReadSingle();
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }

        public override void ParseString(string sValue)
        {
            try
            {
                m_value = float.Parse(sValue.Trim(), CultureInfo.InvariantCulture);
            }
            catch (Exception e)
            {
                throw new ArgumentException("Could not parse the input string", e);
            }
        }

        public static TD32 FromBinaryStream(BinaryReader reader)
        {
            TD32 value = new TD32();
            value.ParseBinaryStream(reader, 1);
            return value;
        }

        public static implicit operator float(TD32 other)
        {
            return other.m_value;
        }

        public static implicit operator TD32(float other)
        {
            return new TD32(other);
        }

        public static explicit operator byte(TD32 other)
        {
            return (byte)other.m_value;
        }

        public static explicit operator TD32(byte other)
        {
            return new TD32((float)other);
        }

        public static explicit operator sbyte(TD32 other)
        {
            return (sbyte)other.m_value;
        }

        public static explicit operator TD32(sbyte other)
        {
            return new TD32((float)other);
        }

        public static explicit operator short(TD32 other)
        {
            return (short)other.m_value;
        }

        public static explicit operator TD32(short other)
        {
            return new TD32((float)other);
        }

        public static explicit operator ushort(TD32 other)
        {
            return (ushort)other.m_value;
        }

        public static explicit operator TD32(ushort other)
        {
            return new TD32((float)other);
        }

        public static explicit operator int(TD32 other)
        {
            return (int)other.m_value;
        }

        public static explicit operator TD32(int other)
        {
            return new TD32((float)other);
        }

        public static explicit operator uint(TD32 other)
        {
            return (uint)other.m_value;
        }

        public static explicit operator TD32(uint other)
        {
            return new TD32((float)other);
        }

        public static explicit operator long(TD32 other)
        {
            return (long)other.m_value;
        }

        public static explicit operator TD32(long other)
        {
            return new TD32((float)other);
        }

        public static explicit operator ulong(TD32 other)
        {
            return (ulong)other.m_value;
        }

        public static explicit operator TD32(ulong other)
        {
            return new TD32((float)other);
        }

        public static explicit operator double(TD32 other)
        {
            return (double)other.m_value;
        }

        public static explicit operator TD32(double other)
        {
            return new TD32((float)other);
        }

        public static bool operator ==(TD32 a, TD32 b)
        {
            if ((object)a == null)
                return (object)b == null;
            return a.Equals(b);
        }

        public static bool operator !=(TD32 a, TD32 b)
        {
            return !(a == b);
        }

        public bool Equals(TD32 other)
        {
            if ((object)other == null)
                return false;
            return m_value.Equals(other.m_value);
        }

        public override bool Equals(object obj)
        {
            return Equals(obj as TD32);
        }

        public override int GetHashCode()
        {
            return m_value.GetHashCode();
        }

        public override string ToString()
        {
            return m_value.ToString(CultureInfo.InvariantCulture);
        }
    }

    [DebuggerDisplay("Value = {m_value}")]
    [Data]
    internal class TD64 : CalrivoType, ICalrivoTypeParseString, IEquatable<TD64>
    {
        protected double m_value;

        public TD64() : base(8)
        {
        }

        public TD64(double value) : base(8)
        {
            m_value = value;
        }

        public override ushort Type_Id
        {
            get { return (ushort)CalrivoTypes.CalrivoTypes_TD64; }
        }

        public override Type SystemType
        {
            get { return typeof(double); }
        }

        [Browsable(false)]
        [XmlAttribute(AttributeName = "Value")]
        public double Value
        {
            get { return m_value; }
            set { m_value = value; }
        }

        public override void ToBinaryStream(BinaryWriter writer)
        {
            writer.Write(m_value);
        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                m_value = reader.ReadDouble();
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }

        public override void ParseString(string sValue)
        {
            try
            {
                m_value = double.Parse(sValue.Trim(), CultureInfo.InvariantCulture);
            }
            catch (Exception e)
            {
                throw new ArgumentException("Could not parse the input string", e);
            }
        }

        public static TD64 FromBinaryStream(BinaryReader reader)
        {
            TD64 value = new TD64();
            value.ParseBinaryStream(reader, 1);
            return value;
        }

        public static implicit operator double(TD64 other)
        {
            return other.m_value;
        }

        public static implicit operator TD64(double other)
        {
            return new TD64(other);
        }

        public static explicit operator byte(TD64 other)
        {
            return (byte)other.m_value;
        }

        public static explicit operator TD64(byte other)
        {
            return new TD64((double)other);
        }

        public static explicit operator sbyte(TD64 other)
        {
            return (sbyte)other.m_value;
        }

        public static explicit operator TD64(sbyte other)
        {
            return new TD64((double)other);
        }

        public static explicit operator short(TD64 other)
        {
            return (short)other.m_value;
        }

        public static explicit operator TD64(short other)
        {
            return new TD64((double)other);
        }

        public static explicit operator ushort(TD64 other)
        {
            return (ushort)other.m_value;
        }

        public static explicit operator TD64(ushort other)
        {
            return new TD64((double)other);
        }

        public static explicit operator int(TD64 other)
        {
            return (int)other.m_value;
        }

        public static explicit operator TD64(int other)
        {
            return new TD64((double)other);
        }

        public static explicit operator uint(TD64 other)
        {
            return (uint)other.m_value;
        }

        public static explicit operator TD64(uint other)
        {
            return new TD64((double)other);
        }

        public static explicit operator long(TD64 other)
        {
            return (long)other.m_value;
        }

        public static explicit operator TD64(long other)
        {
            return new TD64((double)other);
        }

        public static explicit operator ulong(TD64 other)
        {
            return (ulong)other.m_value;
        }

        public static explicit operator TD64(ulong other)
        {
            return new TD64((double)other);
        }

        public static explicit operator float(TD64 other)
        {
            return (float)other.m_value;
        }

        public static explicit operator TD64(float other)
        {
            return new TD64((double)other);
        }

        public static bool operator ==(TD64 a, TD64 b)
        {
            if ((object)a == null)
                return (object)b == null;
            return a.Equals(b);
        }

        public static bool operator !=(TD64 a, TD64 b)
        {
            return !(a == b);
        }

        public bool Equals(TD64 other)
        {
            if ((object)other == null)
                return false;
            return m_value.Equals(other.m_value);
        }

        public override bool Equals(object obj)
        {
            return Equals(obj as TD64);
        }

        public override int GetHashCode()
        {
            return m_value.GetHashCode();
        }

        public override string ToString()
        {
            return m_value.ToString(CultureInfo.InvariantCulture);
        }
    }

    /// <summary>
    /// A block of bytes: a TU32 byte count followed by the bytes, as the strings are sent.
    /// </summary>
    [Data]
    internal class TBlob : CalrivoType, ICalrivoTypeParseString
    {
        protected byte[] m_value;

        public TBlob() : base(0)
        {
            m_value = new byte[0];
        }

        public TBlob(byte[] value) : base(value == null ? 0 : value.Length)
        {
            m_value = value ?? new byte[0];
        }

        public override ushort Type_Id
        {
            get { return (ushort)CalrivoTypes.CalrivoTypes_TBlob; }
        }

        public override Type SystemType
        {
            get { return typeof(byte[]); }
        }

        [Browsable(false), XmlIgnore]
        public byte[] Data
        {
            get { return m_value; }
            set
            {
                m_value = value ?? new byte[0];
                m_nSizeInBytes = m_value.Length;
            }
        }

        public int Length
        {
            get { return m_value.Length; }
        }

        public override void ToBinaryStream(BinaryWriter writer)
        {
            writer.Write((uint)m_value.Length);
            writer.Write(m_value);
        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                uint length = reader.ReadUInt32();
                byte[] data = reader.ReadBytes((int)length);
                if (data.Length != length)
                    throw new EndOfStreamException();
                Data = data;
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }

        public override void ParseString(string sValue)
        {
            try
            {
                Data = Convert.FromBase64String(sValue);
            }
            catch (Exception e)
            {
                throw new ArgumentException("Could not parse the input string", e);
            }
        }

        public static TBlob FromBinaryStream(BinaryReader reader)
        {
            TBlob value = new TBlob();
            value.ParseBinaryStream(reader, 1);
            return value;
        }

        public static implicit operator byte[](TBlob other)
        {
            return other == null ? null : other.m_value;
        }

        public static implicit operator TBlob(byte[] other)
        {
            return new TBlob(other);
        }

        public override string ToString()
        {
            return BitConverter.ToString(m_value);
        }
    }

    /// <summary>
    /// The type ids of the XNP wire types (CalrivoType.Type_Id); they stay clear of the ids of the
    /// protocol's value types, as DeviceSetupHelper keeps one value type per id.
    /// </summary>
    internal enum CalrivoTypes : ushort
    {
        CalrivoTypes_Unknown = 0,
        CalrivoTypes_TBool = 2,
        CalrivoTypes_TU8,
        CalrivoTypes_TS8,
        CalrivoTypes_TU16,
        CalrivoTypes_TS16,
        CalrivoTypes_TU32,
        CalrivoTypes_TS32,
        CalrivoTypes_TU64,
        CalrivoTypes_TS64,
        CalrivoTypes_TD32,
        CalrivoTypes_TD64,
        CalrivoTypes_TStringA,
        CalrivoTypes_TStringW,
        CalrivoTypes_TBlob,
    }
}
