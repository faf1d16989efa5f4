/*
 * Holds a focus position tagged with data type id 5633, made of a TU16 step position and a TD64
 * object distance. ToBinaryStream serialises both fields and ParseBinaryStream restores them in
 * the same order, step position first. Equals compares both fields, the operators reuse Equals
 * after null checks, and GetHashCode returns 0 for every instance.
 */
using System;
using System.IO;

namespace DeviceMessages
{
	[Brimeto.Types.DataAttribute()]
	internal class FocusPositionData : Brimeto.Types.Devices.DeviceValueType
	{
		
		private Brimeto.Types.TU16 _StepPosition;
		
		private Brimeto.Types.TD64 _ObjectDist;
		
		public const ushort FocusPositionTypeId = 5633;
		
		public FocusPositionData()
		{
			this._StepPosition = new Brimeto.Types.TU16();
			this._ObjectDist = new Brimeto.Types.TD64();
		}
		
		public FocusPositionData(Brimeto.Types.TU16 stepPosition, Brimeto.Types.TD64 objectDist)
		{
			this._StepPosition = stepPosition;
			this._ObjectDist = objectDist;
		}
		
		public Brimeto.Types.TU16 StepPosition
		{
			get
			{
				return this._StepPosition;
			}
			set
			{
				this._StepPosition = value;
			}
		}
		
		public Brimeto.Types.TD64 ObjectDistance
		{
			get
			{
				return this._ObjectDist;
			}
			set
			{
				this._ObjectDist = value;
			}
		}
		
		/// <summary>
		/// System.UInt16	TypeId	DataTypes
		/// </summary>
		
		public override ushort Type_Id
		{
			get
			{
				return FocusPositionTypeId;
			}
		}
		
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
			// The field comparison needs an exact type match; a derived or unrelated object is
			// judged by base.Equals instead.
			if (obj.GetType() == typeof(FocusPositionData))
			{
				FocusPositionData other = ((FocusPositionData)(obj));
				if ((this._StepPosition.Equals(other._StepPosition) == true))
				{
					if ((this._ObjectDist.Equals(other._ObjectDist) == true))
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
				return base.Equals(obj);
			}
		}
		
		public static bool operator ==(FocusPositionData a, FocusPositionData b)
		{
			// Null on both sides counts as equal, and a null left with a non-null right is
			// unequal; otherwise Equals decides.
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
		
		public static bool operator !=(FocusPositionData a, FocusPositionData b)
		{
			return (a == b) == false;
		}
		
		/// <summary>
		/// Writes the step position before the object distance, and ParseBinaryStream depends on
		/// this order to read the fields back correctly.
		/// </summary>
		public override void ToBinaryStream(System.IO.BinaryWriter writer)
		{
			try
			{
				this._StepPosition.ToBinaryStream(writer);
				this._ObjectDist.ToBinaryStream(writer);
			}
			catch (System.Exception)
			{
				throw;
			}
		}
		
		public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
		{
			try
			{
				// Parsed turns Complete only after both reads succeed. A failing read sets Failed
				// and rethrows, and a field read before the failure keeps its new value.
				Brimeto.Types.Globals.UnPack(reader, out this._StepPosition);
				Brimeto.Types.Globals.UnPack(reader, out this._ObjectDist);
				Parsed = Brimeto.Types.ParsedStatus.Complete;
			}
			catch (System.Exception)
			{
				Parsed = Brimeto.Types.ParsedStatus.Failed;
				throw;
			}
		}
	}
}
