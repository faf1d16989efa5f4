/*
 * Holds trunnion and sighting values of type TD64 as a device data value. ToBinaryStream writes
 * the trunnion value and then the sighting value. Equality follows the same exact-type,
 * field-by-field pattern as the other value types.
 */
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
	[Data]
	internal class TrunnionSighting : DeviceValueType
	{
		private TD64 trunnion;

		private TD64 sighting;

		public const ushort TrunnionSightingTypeId = 3598;

		public TrunnionSighting()
		{
			trunnion = new TD64();
			sighting = new TD64();
		}

		public TrunnionSighting(TD64 trunnion, TD64 sighting)
		{
			this.trunnion = trunnion;
			this.sighting = sighting;
		}

		public TD64 Trunnion
		{
			get
			{
				return trunnion;
			}
			set
			{
				trunnion = value;
			}
		}

		public TD64 Sighting
		{
			get
			{
				return sighting;
			}
			set
			{
				sighting = value;
			}
		}

		/// <summary>
		/// Kept equal to TrunnionSightingTypeId by hand.
		/// </summary>
		public override ushort Type_Id => 3598;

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
			// The GetType comparison means a derived instance never matches here and is handed to
			// base.Equals.
			if (obj.GetType() == typeof(TrunnionSighting))
			{
				TrunnionSighting other = (TrunnionSighting)obj;
				if (trunnion.Equals(other.trunnion))
				{
					if (sighting.Equals(other.sighting))
					{
						return true;
					}
					return false;
				}
				return false;
			}
			return base.Equals(obj);
		}

		public static bool operator ==(TrunnionSighting a, TrunnionSighting b)
		{
			// Two null references compare equal; a null and a non-null never do.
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

		public static bool operator !=(TrunnionSighting a, TrunnionSighting b)
		{
			return !(a == b);
		}

		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				trunnion.ToBinaryStream(writer);
				sighting.ToBinaryStream(writer);
			}
			catch
			{
				// The bare rethrow keeps the original stack trace; part of the value may already
				// have been written to the stream when it fires.
				throw;
			}
		}
	}
}
