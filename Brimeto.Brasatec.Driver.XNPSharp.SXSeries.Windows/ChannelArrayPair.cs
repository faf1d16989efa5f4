/*
 * Holds two arrays of TD64 values as a serializable variable whose Variable_Id returns TypeId
 * 6976, with category 1 and interface id 27. Both arrays start empty and can be replaced through
 * the constructor, the FirstArray and SecondArray properties, or parsing. The properties convert
 * between TD64[] and the TArray wrapper on every get and set. ToBinaryStream writes the first
 * array and then the second, and ParseBinaryStream reads them back in that order, setting Parsed
 * to Complete after both reads and to Failed if either read throws.
 */
using Brimeto.Types;
using Brimeto.Types.Devices;
using System.IO;
using System;

namespace DeviceMessages {
	using TD64sarray = Brimeto.Types.TArray<Brimeto.Types.TD64>;

	[Variable]
	internal class ChannelArrayPair : VariableType {
		TD64sarray _first = new TD64sarray();
		TD64sarray _second = new TD64sarray();

		public const ushort TypeId = 6976;

		public ChannelArrayPair() {
		}

		public ChannelArrayPair(TD64sarray first, TD64sarray second) {
			_first = first;
			_second = second;
		}

		public TD64[] FirstArray { get { return (TD64[])_first; } set { _first = (TD64sarray)value; } }
		public TD64[] SecondArray { get { return (TD64[])_second; } set { _second = (TD64sarray)value; } }

		public override ushort Variable_Id
		{
			get {
				return TypeId;
			}
		}

		public override ushort Category
		{
			get {
				return 1;
			}
		}

		public override byte Func_InterfaceId
		{
			get {
				return 27;
			}
		}

		public override int GetHashCode() {
			return 0;
		}

		public override bool Equals(object obj) {
			if (obj == null) {
				return false;
			}

			// Requires the exact type; other types, subclasses included, go to base.Equals.
			if (obj.GetType() == typeof(ChannelArrayPair)) {
				ChannelArrayPair v = (ChannelArrayPair)obj;

				// Array equality is left to TArray.Equals, so what counts as equal arrays is
				// decided by that type.
				if (_first.Equals(v._first) == false) {
					return false;
				}

				if (_second.Equals(v._second) == false) {
					return false;
				}

				return true;
			}

			return base.Equals(obj);
		}

		public static bool operator ==(ChannelArrayPair a, ChannelArrayPair b) {
			// If both are null, or both are same instance, return true.
			if (Object.ReferenceEquals(a, b)) {
				return true;
			}

			// If one is null, but not both, return false.
			if (((object)a == null) || ((object)b == null)) {
				return false;
			}

			return a.Equals(b);
		}

		public static bool operator !=(ChannelArrayPair a, ChannelArrayPair b) {
			return !(a == b);
		}

		#region IBinarySerializable Members
		public override void ToBinaryStream(BinaryWriter writer) {
			try {
				_first.ToBinaryStream(writer);
				_second.ToBinaryStream(writer);
			} catch(Exception) {
				throw;
			}
		}

		public override void ParseBinaryStream(BinaryReader reader, int count) {
			try {
				// The count argument is not used. If the second read throws, _first already holds
				// the newly read array.
				Globals.UnPack(reader, out _first);
				Globals.UnPack(reader, out _second);
				Parsed = ParsedStatus.Complete;
			} catch(Exception) {
				Parsed = ParsedStatus.Failed;
				throw;
			}
		}
		#endregion
	}
}
