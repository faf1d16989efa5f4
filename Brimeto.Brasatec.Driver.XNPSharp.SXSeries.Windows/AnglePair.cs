/*
 * Holds a horizontal and a vertical angle as a device data value that writes itself to a binary
 * stream and reads itself back from one. ToBinaryStream writes the horizontal angle and then the
 * vertical one, and ParseBinaryStream reads them in that same order, so the two methods must
 * change together. Equality compares both angles, and the == and != operators route through
 * Equals.
 */
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
	/// <summary>Angles</summary>
	[Data]
	internal class AnglePair : DeviceValueType
	{
		private TD64 horizontalAngle;

		private TD64 verticalAngle;

		public const ushort AnglePairTypeId = 3599;

		public AnglePair()
		{
			horizontalAngle = new TD64();
			verticalAngle = new TD64();
		}

		public AnglePair(TD64 horizontalAngle, TD64 verticalAngle)
		{
			this.horizontalAngle = horizontalAngle;
			this.verticalAngle = verticalAngle;
		}

		public TD64 HorizontalAngle
		{
			get
			{
				return horizontalAngle;
			}
			set
			{
				horizontalAngle = value;
			}
		}

		public TD64 VerticalAngle
		{
			get
			{
				return verticalAngle;
			}
			set
			{
				verticalAngle = value;
			}
		}

		/// <summary>
		/// Returns the same number as AnglePairTypeId; the two literals are kept separately, so
		/// changing one means changing the other.
		/// </summary>
		public override ushort Type_Id => 3599;

		public override int GetHashCode()
		{
			// Every instance hashes to 0, which keeps hashing consistent with the field-based
			// Equals whatever the angle values are.
			return 0;
		}

		public override bool Equals(object obj)
		{
			if (obj == null)
			{
				return false;
			}
			// Only an object of exactly this runtime type is compared field by field; any other
			// type falls through to the base comparison.
			if (obj.GetType() == typeof(AnglePair))
			{
				AnglePair other = (AnglePair)obj;
				if (horizontalAngle.Equals(other.horizontalAngle))
				{
					if (verticalAngle.Equals(other.verticalAngle))
					{
						return true;
					}
					return false;
				}
				return false;
			}
			return base.Equals(obj);
		}

		public static bool operator ==(AnglePair a, AnglePair b)
		{
			// A non-null left side defers to Equals, which returns false for a null right side;
			// two nulls are equal.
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

		public static bool operator !=(AnglePair a, AnglePair b)
		{
			return !(a == b);
		}

		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				horizontalAngle.ToBinaryStream(writer);
				verticalAngle.ToBinaryStream(writer);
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
				Globals.UnPack(reader, out horizontalAngle);
				Globals.UnPack(reader, out verticalAngle);
				base.Parsed = ParsedStatus.Complete;
			}
			catch
			{
				// Marks the value as failed before rethrowing, so a caller that catches the
				// exception can still see that parsing did not finish.
				base.Parsed = ParsedStatus.Failed;
				throw;
			}
		}
	}
}
