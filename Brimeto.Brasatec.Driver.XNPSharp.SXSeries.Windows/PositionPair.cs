/*
 * Carries an x and a y coordinate as a device data value with binary serialisation and value
 * equality. X is written and read before Y. The parameterless constructor sets both coordinates
 * explicitly to 0.0.
 */
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
	[Data]
	internal class PositionPair : DeviceValueType
	{
		private TD64 x;

		private TD64 y;

		public const ushort PositionPairTypeId = 3596;

		public PositionPair()
		{
			x = new TD64(0.0);
			y = new TD64(0.0);
		}

		public PositionPair(TD64 x, TD64 y)
		{
			this.x = x;
			this.y = y;
		}

		public TD64 X
		{
			get
			{
				return x;
			}
			set
			{
				x = value;
			}
		}

		public TD64 Y
		{
			get
			{
				return y;
			}
			set
			{
				y = value;
			}
		}

		/// <summary>
		/// Kept in step with PositionPairTypeId by hand.
		/// </summary>
		public override ushort Type_Id => 3596;

		public override int GetHashCode()
		{
			// With a constant hash, equal pairs always hash alike, but every pair lands in the
			// same bucket of a hash table.
			return 0;
		}

		public override bool Equals(object obj)
		{
			if (obj == null)
			{
				return false;
			}
			if (obj.GetType() == typeof(PositionPair))
			{
				PositionPair other = (PositionPair)obj;
				if (x.Equals(other.x))
				{
					if (y.Equals(other.y))
					{
						return true;
					}
					return false;
				}
				return false;
			}
			return base.Equals(obj);
		}

		public static bool operator ==(PositionPair a, PositionPair b)
		{
			// Casting to object makes these null checks compare references instead of recursing
			// into this operator.
			if ((object)a != null)
			{
				return a.Equals(b);
			}
			if ((object)b == null)
			{
				return true;
			}
			return false;
		}

		public static bool operator !=(PositionPair a, PositionPair b)
		{
			return !(a == b);
		}

		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				x.ToBinaryStream(writer);
				y.ToBinaryStream(writer);
			}
			catch
			{
				throw;
			}
		}

		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
				Globals.UnPack(reader, out x);
				Globals.UnPack(reader, out y);
				base.Parsed = ParsedStatus.Complete;
			}
			catch
			{
				// Failed is recorded before the exception is rethrown; if reading y fails, x has
				// already been overwritten by the first UnPack.
				base.Parsed = ParsedStatus.Failed;
				throw;
			}
		}
	}
}
