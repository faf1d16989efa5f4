/*
 * Carries two TD64 arrays, primary and secondary, as one device variable with id 3595, category 1
 * and interface 14, and writes them to a binary stream one after the other. The array properties
 * convert between plain TD64 arrays and the TArray fields through casts, and equality compares
 * both arrays in turn.
 */
using System;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
	[Variable]
	internal class DualTrackVariable : VariableType
	{
		private TArray<TD64> primary;

		private TArray<TD64> secondary;

		public const ushort ArrayVariableCode = 3595;

		/// <summary>
		/// The getter and setter use TArray's conversions to and from TD64[], so callers work with
		/// ordinary arrays while the fields stay in TArray form.
		/// </summary>
		public TD64[] Primary
		{
			get
			{
				return (TD64[])this.primary;
			}
			set
			{
				this.primary = (TArray<TD64>)value;
			}
		}

		public TD64[] Secondary
		{
			get
			{
				return (TD64[])this.secondary;
			}
			set
			{
				this.secondary = (TArray<TD64>)value;
			}
		}

		public override ushort Variable_Id
		{
			get
			{
				return ArrayVariableCode;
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

		public DualTrackVariable()
		{
			this.primary = new TArray<TD64>();
			this.secondary = new TArray<TD64>();
		}

		public DualTrackVariable(TArray<TD64> primary, TArray<TD64> secondary)
		{
			this.primary = primary;
			this.secondary = secondary;
		}

		/// <summary>
		/// A constant hash keeps the hash the same for equal instances, whatever the arrays hold.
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
			if (obj.GetType() == typeof(DualTrackVariable))
			{
				DualTrackVariable other = (DualTrackVariable)obj;
				// Primary is checked before secondary, and the first mismatch returns false.
				if (!this.primary.Equals(other.primary))
				{
					return false;
				}
				if (!this.secondary.Equals(other.secondary))
				{
					return false;
				}
				return true;
			}
			return base.Equals(obj);
		}

		public static bool operator ==(DualTrackVariable a, DualTrackVariable b)
		{
			// Casting to object avoids calling this operator again; two nulls are equal, and one
			// null is not.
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

		public static bool operator !=(DualTrackVariable a, DualTrackVariable b)
		{
			return !(a == b);
		}

		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				// Primary is written before secondary, so a reader must take the arrays in this
				// order to tell the two tracks apart.
				this.primary.ToBinaryStream(writer);
				this.secondary.ToBinaryStream(writer);
			}
			catch (Exception)
			{
				throw;
			}
		}
	}
}
