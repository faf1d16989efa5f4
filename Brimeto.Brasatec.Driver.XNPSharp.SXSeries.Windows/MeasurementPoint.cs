/*
 * Holds one measurement sample made of an offset time, a point status, an illumination value and a
 * distance, tagged as a DeviceValueType with type id 0x0B01. Instances are compared field by
 * field, and the four values are written to a binary stream in that fixed order.
 */
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
	[Data]
	internal class MeasurementPoint: DeviceValueType
	{
		TU32 _offsetTime;
		PointStatus _pointStatus;
		TU16 _illumination;
		TU32 _distance;
		
		public const ushort MeasurementPointId = 0x0B01;
		/// <summary>
		/// The default instance starts with freshly constructed numeric wrappers and a status of
		/// OK.
		/// </summary>
		public MeasurementPoint()
		{
 			_offsetTime = new TU32();
 			_pointStatus = PointStatus.OK;
 			_illumination = new TU16();
 			_distance = new TU32();
		}
		
		public MeasurementPoint(
			TU32 offsetTime, 
			PointStatus pointStatus, 
			TU16 illumination, 
			TU32 distance
			)
		{
 			_offsetTime = offsetTime;
 			_pointStatus = pointStatus;
 			_illumination = illumination;
 			_distance = distance;
		}
		
		#region Properties Definition
		public TU32 OffsetTime
		{
				get {  return _offsetTime; }
				set { _offsetTime = value; }
		}
		public PointStatus PointStatus
		{
				get {  return _pointStatus; }
				set { _pointStatus = value; }
		}
		public TU16 Illumination
		{
				get {  return _illumination; }
				set { _illumination = value; }
		}
		public TU32 Distance
		{
				get {  return _distance; }
				set { _distance = value; }
		}
		#endregion
		
		public override ushort Type_Id { get { return MeasurementPointId; } }
		
		/// <summary>
		/// Every instance returns the same hash code, so hashed collections rely entirely on Equals
		/// to tell points apart.
		/// </summary>
		public override int GetHashCode()
		{
			return 0;
		}
		
		public override bool Equals(object obj)
		{
			if (obj == null)
				return false;
			// An object of any other exact type, including a subclass, goes to the base comparison
			// instead of being compared field by field.
			if (obj.GetType() != typeof(MeasurementPoint))
				return base.Equals(obj);
			MeasurementPoint other = (MeasurementPoint)obj;
			if (!this._offsetTime.Equals(other._offsetTime))
				return false;
			if (!this._pointStatus.Equals(other._pointStatus))
				return false;
			if (!this._illumination.Equals(other._illumination))
				return false;
			if (!this._distance.Equals(other._distance))
				return false;
			return true;
		}
		
		/// <summary>
		/// Two null references are equal, and a null left side against a non-null right side is
		/// unequal. Otherwise Equals decides, and it returns false when only the right side is
		/// null.
		/// </summary>
		public static bool operator == (MeasurementPoint a, MeasurementPoint b)
		{
			if (object.ReferenceEquals(a, null))
			{
				if (object.ReferenceEquals(b, null)) return true;
				return false;
			}
			return a.Equals(b);
		}
		
		public static bool operator != (MeasurementPoint a, MeasurementPoint b)
		{
			return !(a == b);
		}
		
		/// <summary>
		/// The wire order is offset time, status enum, illumination, distance, so anything reading
		/// this data must consume the values in the same order.
		/// </summary>
		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
															((DeviceValueType)this.OffsetTime).ToBinaryStream(writer);
													CalrivoSerializeRoot.WriteEnum<PointStatus>(this.PointStatus, writer);
																		((DeviceValueType)this.Illumination).ToBinaryStream(writer);
																		((DeviceValueType)this.Distance).ToBinaryStream(writer);
							}
			catch (System.Exception)
			{
				// Any write failure reaches the caller unchanged.
				throw;
			}
		}
	}
}
