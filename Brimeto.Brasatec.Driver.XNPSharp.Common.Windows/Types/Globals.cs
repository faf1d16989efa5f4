using System;
using System.IO;
using System.Reflection;
using Brimeto.Types.Devices;

namespace Brimeto.Types
{
    /// <summary>
    /// Reads one value of any XNP type from a stream: the wire types, value types, messages and
    /// arrays parse themselves (ICalrivoTypeSerialize), enums are read in their underlying size.
    /// </summary>
    internal static class Globals
    {
        public static void UnPack<T>(this BinaryReader reader, out T value)
        {
            Type type = typeof(T);
            if (type.GetTypeInfo().IsEnum)
            {
                value = (T)ReadEnum(reader, type);
                return;
            }
            if (type.GetTypeInfo().IsPrimitive)
            {
                value = (T)ReadPrimitive(reader, type);
                return;
            }
            T item = Activator.CreateInstance<T>();
            ICalrivoTypeSerialize parser = item as ICalrivoTypeSerialize;
            if (parser == null)
                throw new NotSupportedException("Cannot unpack " + type.FullName);
            parser.ParseBinaryStream(reader, 1);
            value = item;
        }

        private static object ReadEnum(BinaryReader reader, Type enumType)
        {
            return Enum.ToObject(enumType, ReadPrimitive(reader, Enum.GetUnderlyingType(enumType)));
        }

        private static object ReadPrimitive(BinaryReader reader, Type type)
        {
            switch (Type.GetTypeCode(type))
            {
                case TypeCode.Boolean: return reader.ReadByte() != 0;
                case TypeCode.Byte: return reader.ReadByte();
                case TypeCode.SByte: return reader.ReadSByte();
                case TypeCode.Int16: return reader.ReadInt16();
                case TypeCode.UInt16: return reader.ReadUInt16();
                case TypeCode.Int32: return reader.ReadInt32();
                case TypeCode.UInt32: return reader.ReadUInt32();
                case TypeCode.Int64: return reader.ReadInt64();
                case TypeCode.UInt64: return reader.ReadUInt64();
                case TypeCode.Single: return reader.ReadSingle();
                case TypeCode.Double: return reader.ReadDouble();
            }
            throw new NotSupportedException("Cannot unpack " + type.FullName);
        }
    }
}
