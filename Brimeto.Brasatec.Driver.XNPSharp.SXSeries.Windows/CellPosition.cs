/*
 * Holds a column and a row, each a TS16, as a serializable variable whose Variable_Id returns
 * TypeId 6978, with category 8 and interface id 27. Both start as TS16 zero and can be replaced
 * through the constructor, the properties or parsing. ToBinaryStream writes the column and then
 * the row, and ParseBinaryStream reads them back in that same order, so the two methods must
 * change together. Parsing sets Parsed to Complete after both reads and to Failed if either read
 * throws.
 */
using Brimeto.Types;
using Brimeto.Types.Devices;
using System.IO;
using System;

namespace DeviceMessages {

	[Variable]
	internal class CellPosition : VariableType {
		TS16 _device_scan_grid_col_number = new TS16(0);
		TS16 _device_scan_grid_row_number = new TS16(0);

		public const ushort TypeId = 6978;

		public CellPosition() {
		}

		public CellPosition(TS16 column, TS16 row) {
			_device_scan_grid_col_number = column;
			_device_scan_grid_row_number = row;
		}

		public TS16 Column { get { return _device_scan_grid_col_number; } set {_device_scan_grid_col_number = value; } }
		public TS16 Row { get { return _device_scan_grid_row_number; } set {_device_scan_grid_row_number = value; } }

		public override ushort Variable_Id
		{
			get {
				return TypeId;
			}
		}

		public override ushort Category
		{
			get {
				return 8;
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

			// The check needs the exact type, so an instance of a subclass is not compared field
			// by field and falls through to base.Equals instead.
			if (obj.GetType() == typeof(CellPosition)) {
				CellPosition v = (CellPosition)obj;

				if (_device_scan_grid_col_number.Equals(v._device_scan_grid_col_number) == false) {
					return false;
				}

				if (_device_scan_grid_row_number.Equals(v._device_scan_grid_row_number) == false) {
					return false;
				}

				return true;
			}

			return base.Equals(obj);
		}

		public static bool operator ==(CellPosition a, CellPosition b) {
			// If both are null, or both are same instance, return true.
			if (Object.ReferenceEquals(a, b)) {
				return true;
			}

			// If one is null, but not both, return false.
			if (((object)a == null) || ((object)b == null)) {
				return false;
			}

			// Reached only when both sides are non-null and distinct, so Equals does the field
			// comparison; the casts to object above keep the null checks from calling this
			// operator again.
			return a.Equals(b);
		}

		public static bool operator !=(CellPosition a, CellPosition b) {
			return !(a == b);
		}

		#region IBinarySerializable Members
		public override void ToBinaryStream(BinaryWriter writer) {
			try {
				_device_scan_grid_col_number.ToBinaryStream(writer);
				_device_scan_grid_row_number.ToBinaryStream(writer);
			} catch(Exception) {
				throw;
			}
		}

		public override void ParseBinaryStream(BinaryReader reader, int count) {
			try {
				// The count argument is not used. If the row read throws, the column field already
				// holds its newly read value while Parsed becomes Failed.
				Globals.UnPack(reader, out _device_scan_grid_col_number);
				Globals.UnPack(reader, out _device_scan_grid_row_number);
				Parsed = ParsedStatus.Complete;
			} catch(Exception) {
				Parsed = ParsedStatus.Failed;
				throw;
			}
		}
		#endregion
	}
}
