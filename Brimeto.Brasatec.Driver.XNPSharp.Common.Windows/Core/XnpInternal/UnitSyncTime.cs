/*
 * Describes one unit's synchronization state as a device value type with type id 257, made of a
 * TSyncTime timestamp, a SyncStatus and a unit description string. The three fields are serialized
 * and parsed in the order time, status, description, with the status enum passing through
 * CalrivoSerializeRoot. Equality compares the same three fields. It is the element type of the
 * MyCurrentSystemTime_Event payload array.
 */
using System;
using Brimeto.Core.CommonTypes;
using Brimeto.Types;
using Brimeto.Types.Devices;
using System.IO;
using System.Xml.Serialization;
#pragma warning disable 179

namespace Brimeto.Core.XnpInternal
{
	[Data]
	internal class UnitSyncTime : DeviceValueType
	{
		private TSyncTime _time = new TSyncTime();

		private SyncStatus _status;

		private TStringA _unitDescription = new TStringA();

		public const UInt16 TypeId = 257;

		/// <summary>
		/// Status starts as Off, while time and description keep the objects from their field
		/// initializers.
		/// </summary>
		public UnitSyncTime()
		{
			_status = SyncStatus.Off;
		}

		public UnitSyncTime(TSyncTime time, SyncStatus status, TStringA unitDescription)
		{
			_time = time;
			_status = status;
			_unitDescription = unitDescription;
		}

		public TSyncTime Time
		{
			get
			{
				return _time;
			}
			set
			{
				_time = value;
			}
		}

		public SyncStatus Status
		{
			get
			{
				return _status;
			}
			set
			{
				_status = value;
			}
		}

		public TStringA UnitDescription
		{
			get
			{
				return _unitDescription;
			}
			set
			{
				_unitDescription = value;
			}
		}

		public override UInt16 Type_Id
		{
			get { return 257; }
		}

		public override int GetHashCode()
		{
			return 0;
		}

		public override bool Equals(object obj)
		{
			checked
			{
				if (obj == null)
				{
					return false;
				}
				// Any object whose runtime type is not exactly UnitSyncTime, subclasses included,
				// is compared by the base Equals and not field by field.
				if (obj.GetType() != typeof(UnitSyncTime))
				{
					return base.Equals(obj);
				}
				UnitSyncTime unitSyncTime = (UnitSyncTime)obj;
				if (!this._time.Equals(unitSyncTime._time))
				{
					return false;
				}
				if (!this._status.Equals(unitSyncTime._status))
				{
					return false;
				}
				if (!this._unitDescription.Equals(unitSyncTime._unitDescription))
				{
					return false;
				}
				return true;
			}
		}

		/// <summary>
		/// Two nulls compare equal, and a null left side with a non-null right side returns false.
		/// A null right side reaches Equals, which returns false.
		/// </summary>
		public static bool operator ==(UnitSyncTime a, UnitSyncTime b)
		{
			if ((object)a == null)
			{
				if ((object)b == null)
				{
					return true;
				}
			}
			if ((object)a == null)
			{
				return false;
			}
			return a.Equals(b);
		}

		public static bool operator !=(UnitSyncTime a, UnitSyncTime b)
		{
			return !(a == b);
		}

		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				checked
				{
					// The write order must match the read order in ParseBinaryStream: time, then
					// status enum, then description.
					this._time.ToBinaryStream(writer);
					CalrivoSerializeRoot.WriteEnum<SyncStatus>(this._status, writer);
					this._unitDescription.ToBinaryStream(writer);
				}
			}
			catch (Exception ex)
			{
				throw;
			}
		}

		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
				checked
				{
					Globals.UnPack<TSyncTime>(reader, out this._time);
					this._status = (SyncStatus)CalrivoSerializeRoot.ReadEnum<SyncStatus>(reader);
					Globals.UnPack<TStringA>(reader, out this._unitDescription);
					this.Parsed = ParsedStatus.Complete;
				}
			}
			catch (Exception ex)
			{
				// The entry is marked Failed before the exception is rethrown, so a half-read
				// entry is never reported as complete.
				this.Parsed = ParsedStatus.Failed;
				throw;
			}
		}
	}
}
