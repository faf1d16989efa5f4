/*
 * Holds a north array and an east array of TD64 values as a serializable variable whose
 * Variable_Id returns TypeId 6974, with category 1 and interface id 27. Both start empty and can
 * be replaced through the constructor, the FirstArray and SecondArray properties, or parsing.
 * ToBinaryStream writes north and then east, and ParseBinaryStream reads them back in that same
 * order, so the two methods must change together. Equality compares both arrays when the other
 * object is exactly a TrackArrayPair.
 */
using Brimeto.Types;
using Brimeto.Types.Devices;
using System.IO;
using System;

namespace DeviceMessages {
	using TD64sarray = Brimeto.Types.TArray<Brimeto.Types.TD64>;

	[Variable]
	internal class TrackArrayPair : VariableType {
		TD64sarray _device_delta_north = new TD64sarray();
		TD64sarray _device_delta_east = new TD64sarray();

		public const ushort TypeId = 6974;

		public TrackArrayPair() {
		}

		public TrackArrayPair(TD64sarray north, TD64sarray east) {
			_device_delta_north = north;
			_device_delta_east = east;
		}

		/// <summary>
		/// FirstArray maps to the north field and SecondArray to the east field, which matches the
		/// constructor's argument order and the stream order; each get and set converts between
		/// TD64[] and the TArray wrapper.
		/// </summary>
		public TD64[] FirstArray { get { return (TD64[])_device_delta_north; } set { _device_delta_north = (TD64sarray)value; } }
		public TD64[] SecondArray { get { return (TD64[])_device_delta_east; } set { _device_delta_east = (TD64sarray)value; } }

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

			// Requires the exact type; a subclass instance falls through to base.Equals.
			if (obj.GetType() == typeof(TrackArrayPair)) {
				TrackArrayPair v = (TrackArrayPair)obj;

				if (_device_delta_north.Equals(v._device_delta_north) == false) {
					return false;
				}

				if (_device_delta_east.Equals(v._device_delta_east) == false) {
					return false;
				}

				return true;
			}

			return base.Equals(obj);
		}

		public static bool operator ==(TrackArrayPair a, TrackArrayPair b) {
			// If both are null, or both are same instance, return true.
			if (Object.ReferenceEquals(a, b)) {
				return true;
			}

			// If one is null, but not both, return false.
			if (((object)a == null) || ((object)b == null)) {
				return false;
			}

			// Reached only when both sides are non-null and distinct; the casts to object above
			// keep the null checks from calling this operator again.
			return a.Equals(b);
		}

		public static bool operator !=(TrackArrayPair a, TrackArrayPair b) {
			return !(a == b);
		}

		#region IBinarySerializable Members
		public override void ToBinaryStream(BinaryWriter writer) {
			try {
				_device_delta_north.ToBinaryStream(writer);
				_device_delta_east.ToBinaryStream(writer);
			} catch(Exception) {
				throw;
			}
		}

		/// <summary>
		/// The count argument is not used; each array is unpacked from what the stream itself
		/// holds. Success is recorded only after both arrays are read.
		/// </summary>
		public override void ParseBinaryStream(BinaryReader reader, int count) {
			try {
				// If the east read throws, the north field already holds its newly read array
				// while Parsed becomes Failed.
				Globals.UnPack(reader, out _device_delta_north);
				Globals.UnPack(reader, out _device_delta_east);
				Parsed = ParsedStatus.Complete;
			} catch(Exception) {
				Parsed = ParsedStatus.Failed;
				throw;
			}
		}
		#endregion
	}
}
