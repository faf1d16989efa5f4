/*
 * Wraps a single TD64 angle as a device variable with id 3596, category 1 and interface 14, which
 * can be written to and read from a binary stream. Parsing records Complete or Failed in the
 * inherited Parsed status, and equality compares the angle value.
 */
using System;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
	[Variable]
	internal class AngleVariable2 : VariableType
	{
		private TD64 angle;

		public const ushort AngleVariableCode = 3596;

		public TD64 Angle
		{
			get
			{
				return this.angle;
			}
			set
			{
				this.angle = value;
			}
		}

		/// <summary>
		/// Every instance reports the same constant, so this id marks the kind of variable rather
		/// than a particular instance.
		/// </summary>
		public override ushort Variable_Id
		{
			get
			{
				return AngleVariableCode;
			}
		}

		public override ushort Category
		{
			get
			{
				return 1;
			}
		}

		public override byte Func_InterfaceId
		{
			get
			{
				return 14;
			}
		}

		public AngleVariable2()
		{
			this.angle = new TD64();
		}

		public AngleVariable2(TD64 angle)
		{
			this.angle = angle;
		}

		/// <summary>
		/// A constant hash means instances that compare equal by angle always get the same hash,
		/// whatever their field values.
		/// </summary>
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
			// Only an exact AngleVariable2 takes the angle comparison; subclasses and other types
			// go to the base class comparison.
			if (obj.GetType() == typeof(AngleVariable2))
			{
				AngleVariable2 other = (AngleVariable2)obj;
				if (!this.angle.Equals((object)other.angle))
				{
					return false;
				}
				return true;
			}
			return base.Equals(obj);
		}

		public static bool operator ==(AngleVariable2 a, AngleVariable2 b)
		{
			// Casting to object compares references, so the overloaded == is not called again; two
			// nulls are equal, and a single null is not.
			if ((object)a == null || (object)b == null)
			{
				if ((object)a == null && (object)b == null)
				{
					return true;
				}
				return false;
			}
			return ((object)a).Equals((object)b);
		}

		public static bool operator !=(AngleVariable2 a, AngleVariable2 b)
		{
			return !(a == b);
		}

		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				((DeviceValueType)this.angle).ToBinaryStream(writer);
			}
			catch (Exception)
			{
				throw;
			}
		}

		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
				Globals.UnPack<TD64>(reader, out this.angle);
				// Complete is set only after the angle has been read; a read that throws marks
				// Failed, and the exception still reaches the caller.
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
