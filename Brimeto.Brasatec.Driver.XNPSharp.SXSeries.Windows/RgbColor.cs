/*
 * Holds a colour as three TD32 channels, red, green and blue, tagged with type code 12296 through
 * Type_Id. Values come from the constructors or from ParseBinaryStream, which reads the channels
 * in that order and records the outcome in the inherited Parsed flag. Equals compares the three
 * channels for exact RgbColor instances, and == and != build on it.
 */
using System;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
	[Data]
	internal class RgbColor : DeviceValueType
	{
		private TD32 red;

		private TD32 green;

		private TD32 blue;

		public const ushort TypeCode = 12296;

		public TD32 Red
		{
			get
			{
				return red;
			}
			set
			{
				red = value;
			}
		}

		public TD32 Green
		{
			get
			{
				return green;
			}
			set
			{
				green = value;
			}
		}

		public TD32 Blue
		{
			get
			{
				return blue;
			}
			set
			{
				blue = value;
			}
		}

		public override ushort Type_Id
		{
			get
			{
				return TypeCode;
			}
		}

		public override int GetHashCode()
		{
			return 0;
		}

		public override bool Equals(object obj)
		{
			if (obj == null)
			{
				return false;
			}
			// Only an exact RgbColor is compared channel by channel; other types, subclasses
			// included, fall through to base.Equals.
			if (obj.GetType() == typeof(RgbColor))
			{
				RgbColor other = (RgbColor)obj;
				if (!red.Equals(other.red))
				{
					return false;
				}
				if (!green.Equals(other.green))
				{
					return false;
				}
				if (!blue.Equals(other.blue))
				{
					return false;
				}
				return true;
			}
			return base.Equals(obj);
		}

		public static bool operator ==(RgbColor left, RgbColor right)
		{
			// The object cast avoids recursing into this operator, and a null left side equals
			// only a null right side.
			if ((object)left == null)
			{
				return (object)right == null;
			}
			return left.Equals(right);
		}

		public static bool operator !=(RgbColor left, RgbColor right)
		{
			return !(left == right);
		}

		/// <summary>
		/// Each channel starts at 0, so a new instance is black until it is set or parsed.
		/// </summary>
		public RgbColor()
		{
			red = new TD32(0f);
			green = new TD32(0f);
			blue = new TD32(0f);
		}

		public RgbColor(TD32 red, TD32 green, TD32 blue)
		{
			this.red = red;
			this.green = green;
			this.blue = blue;
		}

		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
				// Channel order on the wire is red, green, blue; a fault in any read sets Failed
				// and rethrows, and any channels read before it stay overwritten.
				Globals.UnPack(reader, out red);
				Globals.UnPack(reader, out green);
				Globals.UnPack(reader, out blue);
				base.Parsed = ParsedStatus.Complete;
			}
			catch (Exception)
			{
				base.Parsed = ParsedStatus.Failed;
				throw;
			}
		}
	}
}
