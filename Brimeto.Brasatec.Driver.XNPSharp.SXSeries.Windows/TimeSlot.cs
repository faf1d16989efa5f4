/*
 * Describes a time window by a TSyncTime start, a TSyncTime duration and an InterleaveLevel,
 * tagged as a DeviceValueType with type id 0x0B02. It defines value equality over those three
 * fields.
 */
using Brimeto.Core.CommonTypes;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
	[Data]
	internal class TimeSlot: DeviceValueType
	{
		TSyncTime _startTime;
		TSyncTime _duration;
		InterleaveLevel _interleaveLevel;
		
		public const ushort TimeSlotId = 0x0B02;
		/// <summary>
		/// The defaults are freshly constructed start and duration values and
		/// InterleaveLevel.Default.
		/// </summary>
		public TimeSlot()
		{
 			_startTime = new TSyncTime();
 			_duration = new TSyncTime();
 			_interleaveLevel = InterleaveLevel.Default;
		}
		
		public TimeSlot(
			TSyncTime startTime, 
			TSyncTime duration, 
			InterleaveLevel interleaveLevel
			)
		{
 			_startTime = startTime;
 			_duration = duration;
 			_interleaveLevel = interleaveLevel;
		}
		
		#region Properties Definition
		public TSyncTime StartTime
		{
				get {  return _startTime; }
				set { _startTime = value; }
		}
		public TSyncTime Duration
		{
				get {  return _duration; }
				set { _duration = value; }
		}
		public InterleaveLevel InterleaveLevel
		{
				get {  return _interleaveLevel; }
				set { _interleaveLevel = value; }
		}
		#endregion
		
		public override ushort Type_Id { get { return TimeSlotId; } }
		
		/// <summary>
		/// All instances share hash code 0, leaving Equals to tell slots apart.
		/// </summary>
		public override int GetHashCode()
		{
			return 0;
		}
		
		public override bool Equals(object obj)
		{
			if (obj == null)
				return false;
			// An object whose exact type differs, including a subclass, goes to the base
			// comparison.
			if (obj.GetType() != typeof(TimeSlot))
				return base.Equals(obj);
			TimeSlot other = (TimeSlot)obj;
			if (!this._startTime.Equals(other._startTime))
				return false;
			if (!this._duration.Equals(other._duration))
				return false;
			if (!this._interleaveLevel.Equals(other._interleaveLevel))
				return false;
			return true;
		}
		
		/// <summary>
		/// Both sides null are equal, and only the left side null is unequal. Otherwise Equals
		/// decides, and it returns false for a null right side.
		/// </summary>
		public static bool operator == (TimeSlot a, TimeSlot b)
		{
			if (object.ReferenceEquals(a, null))
			{
				if (object.ReferenceEquals(b, null)) return true;
				return false;
			}
			return a.Equals(b);
		}
		
		public static bool operator != (TimeSlot a, TimeSlot b)
		{
			return !(a == b);
		}
	}
}
