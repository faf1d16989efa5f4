/*
 * Represents one tilt sensor reading as a data value with type id 9473. It holds raw signed X and
 * Y values, a computed TiltMeasurement, a TBool flag usingMeasuredTilt, a TiltSensorState, and
 * four TD64 values: plane and non-plane trunnion and sighting. The type only stores and exposes
 * these values. The default constructor fills every field with a new value object, and the second
 * constructor takes all nine in declaration order. Equals compares all nine fields, and the == and
 * != operators rely on it after handling nulls.
 */
using System;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
	[Data]
	internal class TiltSensorReading : DeviceValueType
	{
		private TS32 rawX;

		private TS32 rawY;

		private TiltMeasurement calculatedTilt;

		private TBool usingMeasuredTilt;

		private TiltSensorState tiltState;

		private TD64 planeTrunnion;

		private TD64 planeSighting;

		private TD64 trunnion;

		private TD64 sighting;

		public const ushort DataTypeCode = 9473;

		public TS32 RawX
		{
			get
			{
				return this.rawX;
			}
			set
			{
				this.rawX = value;
			}
		}

		public TS32 RawY
		{
			get
			{
				return this.rawY;
			}
			set
			{
				this.rawY = value;
			}
		}

		public TiltMeasurement CalculatedTilt
		{
			get
			{
				return this.calculatedTilt;
			}
			set
			{
				this.calculatedTilt = value;
			}
		}

		public TBool UsingMeasuredTilt
		{
			get
			{
				return this.usingMeasuredTilt;
			}
			set
			{
				this.usingMeasuredTilt = value;
			}
		}

		public TiltSensorState TiltState
		{
			get
			{
				return this.tiltState;
			}
			set
			{
				this.tiltState = value;
			}
		}

		public TD64 PlaneTrunnion
		{
			get
			{
				return this.planeTrunnion;
			}
			set
			{
				this.planeTrunnion = value;
			}
		}

		public TD64 PlaneSighting
		{
			get
			{
				return this.planeSighting;
			}
			set
			{
				this.planeSighting = value;
			}
		}

		public TD64 Trunnion
		{
			get
			{
				return this.trunnion;
			}
			set
			{
				this.trunnion = value;
			}
		}

		public TD64 Sighting
		{
			get
			{
				return this.sighting;
			}
			set
			{
				this.sighting = value;
			}
		}

		public override ushort Type_Id
		{
			get
			{
				return DataTypeCode;
			}
		}

		public TiltSensorReading()
		{
			this.rawX = new TS32();
			this.rawY = new TS32();
			this.calculatedTilt = new TiltMeasurement();
			this.usingMeasuredTilt = new TBool();
			// The state is constructed, like the other fields.
			this.tiltState = new TiltSensorState();
			this.planeTrunnion = new TD64();
			this.planeSighting = new TD64();
			this.trunnion = new TD64();
			this.sighting = new TD64();
		}

		/// <summary>
		/// Parameters map one to one onto the nine fields in order; the two TS32 and the four TD64
		/// parameters sit next to each other, so swapped arguments still compile.
		/// </summary>
		public TiltSensorReading(TS32 rawX, TS32 rawY, TiltMeasurement calculatedTilt, TBool usingMeasuredTilt, TiltSensorState tiltState, TD64 planeTrunnion, TD64 planeSighting, TD64 trunnion, TD64 sighting)
		{
			this.rawX = rawX;
			this.rawY = rawY;
			this.calculatedTilt = calculatedTilt;
			this.usingMeasuredTilt = usingMeasuredTilt;
			this.tiltState = tiltState;
			this.planeTrunnion = planeTrunnion;
			this.planeSighting = planeSighting;
			this.trunnion = trunnion;
			this.sighting = sighting;
		}

		/// <summary>
		/// A constant hash stays consistent with the field-by-field Equals no matter which fields
		/// change.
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
			// Only an exact TiltSensorReading is compared field by field; for any other type the
			// result comes from the base class.
			if (obj.GetType() == typeof(TiltSensorReading))
			{
				TiltSensorReading other = (TiltSensorReading)obj;
				if (!this.rawX.Equals((object)other.rawX))
				{
					return false;
				}
				if (!this.rawY.Equals((object)other.rawY))
				{
					return false;
				}
				if (!this.calculatedTilt.Equals((object)other.calculatedTilt))
				{
					return false;
				}
				// Unlike the other fields, usingMeasuredTilt is passed without a cast to object,
				// so C# overload resolution picks the most specific Equals overload TBool offers.
				if (!this.usingMeasuredTilt.Equals(other.usingMeasuredTilt))
				{
					return false;
				}
				if (!this.tiltState.Equals((object)other.tiltState))
				{
					return false;
				}
				if (!this.planeTrunnion.Equals((object)other.planeTrunnion))
				{
					return false;
				}
				if (!this.planeSighting.Equals((object)other.planeSighting))
				{
					return false;
				}
				if (!this.trunnion.Equals((object)other.trunnion))
				{
					return false;
				}
				if (!this.sighting.Equals((object)other.sighting))
				{
					return false;
				}
				return true;
			}
			return base.Equals(obj);
		}

		public static bool operator ==(TiltSensorReading a, TiltSensorReading b)
		{
			// Reference checks through object avoid calling this operator again; two nulls are
			// equal, and a single null is not.
			if ((object)a == null || (object)b == null)
			{
				if ((object)a == null && (object)b == null)
				{
					return true;
				}
				return false;
			}
			// With both sides non-null, the result is whatever the virtual Equals returns for a
			// and b.
			return a.Equals((object)b);
		}

		public static bool operator !=(TiltSensorReading a, TiltSensorReading b)
		{
			return !(a == b);
		}
	}
}
