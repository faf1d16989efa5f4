/*
 * Holds a focus reading tagged with data type id 5634, made of a TBool validity flag, a TD64 focal
 * distance and a TS16 focal position. Equals compares all three fields in turn, the == and !=
 * operators route through it after handling nulls, and every instance hashes to 0.
 * ParseBinaryStream fills the fields from a reader in declaration order and records success or
 * failure in Parsed.
 */
namespace DeviceMessages
{
	[Brimeto.Types.DataAttribute()]
	internal class FocusData : Brimeto.Types.Devices.DeviceValueType
	{
		
		private Brimeto.Types.TBool _Valid;
		
		private Brimeto.Types.TD64 _FocalDistance;
		
		private Brimeto.Types.TS16 _FocalPosition;
		
		public const ushort FocusDataTypeId = 5634;
		
		public FocusData()
		{
			this._Valid = new Brimeto.Types.TBool();
			this._FocalDistance = new Brimeto.Types.TD64();
			this._FocalPosition = new Brimeto.Types.TS16();
		}
		
		public FocusData(Brimeto.Types.TBool valid, Brimeto.Types.TD64 focalDistance, Brimeto.Types.TS16 focalPosition)
		{
			this._Valid = valid;
			this._FocalDistance = focalDistance;
			this._FocalPosition = focalPosition;
		}
		
		public Brimeto.Types.TBool Valid
		{
			get
			{
				return this._Valid;
			}
			set
			{
				this._Valid = value;
			}
		}
		
		public Brimeto.Types.TD64 FocalDistance
		{
			get
			{
				return this._FocalDistance;
			}
			set
			{
				this._FocalDistance = value;
			}
		}
		
		public Brimeto.Types.TS16 FocalPosition
		{
			get
			{
				return this._FocalPosition;
			}
			set
			{
				this._FocalPosition = value;
			}
		}
		
		/// <summary>
		/// System.UInt16	TypeId	DataTypes
		/// </summary>
		
		public override ushort Type_Id
		{
			get
			{
				return FocusDataTypeId;
			}
		}
		
		/// <summary>
		/// A constant hash means any two instances that Equals treats as equal also hash alike,
		/// even after their settable fields change.
		/// </summary>
		public override int GetHashCode()
		{
			return 0;
		}
		
		public override bool Equals(object obj)
		{
			if (((object)(obj)) == null)
			{
				return false;
			}
			// Only an object of exactly this type is compared field by field; any other type,
			// including a subclass, falls through to base.Equals.
			if (obj.GetType() == typeof(FocusData))
			{
				FocusData other = ((FocusData)(obj));
				if ((this._Valid.Equals(other._Valid) == true))
				{
					if ((this._FocalDistance.Equals(other._FocalDistance) == true))
					{
						if ((this._FocalPosition.Equals(other._FocalPosition) == true))
						{
							return true;
						}
						else
						{
							return false;
						}
					}
					else
					{
						return false;
					}
				}
				else
				{
					return false;
				}
			}
			else
			{
				return base.Equals(obj);
			}
		}
		
		public static bool operator ==(FocusData a, FocusData b)
		{
			// Two nulls are equal, and a null left side against a non-null right is unequal. A
			// non-null left side goes to Equals, which returns false for a null right.
			if ((((object)(a)) == null) 
						&& (((object)(b)) == null))
			{
				return true;
			}
			if (((object)(a)) == null)
			{
				return false;
			}
			return a.Equals(b);
		}
		
		public static bool operator !=(FocusData a, FocusData b)
		{
			return (a == b) == false;
		}
		
		public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
		{
			try
			{
				Brimeto.Types.Globals.UnPack(reader, out this._Valid);
				Brimeto.Types.Globals.UnPack(reader, out this._FocalDistance);
				// Valid, then FocalDistance, then FocalPosition: the stream must hold the fields
				// in this order, and a read failure marks Parsed as Failed before rethrowing.
				Brimeto.Types.Globals.UnPack(reader, out this._FocalPosition);
				Parsed = Brimeto.Types.ParsedStatus.Complete;
				return;
			}
			catch (System.Exception)
			{
				Parsed = Brimeto.Types.ParsedStatus.Failed;
				throw;
			}
		}
	}
}
