/*
 * Holds a device status record of time, CPU load, used memory and total memory as a data value
 * with type id 9474, filled by reading its four fields from a binary stream. Parsing reads the
 * fields in a fixed order and reports the outcome through the inherited Parsed status. Equals
 * compares all four fields, and the == and != operators call it after handling nulls.
 */
using System;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
	[Data]
	internal class SystemStatus : DeviceValueType
	{
		private TU32 time;

		private TU8 cpuLoad;

		private TU32 usedMemory;

		private TU32 totalMemory;

		public const ushort DataTypeCode = 9474;

		public TU32 Time
		{
			get
			{
				return this.time;
			}
			set
			{
				this.time = value;
			}
		}

		public TU8 CpuLoad
		{
			get
			{
				return this.cpuLoad;
			}
			set
			{
				this.cpuLoad = value;
			}
		}

		public TU32 UsedMemory
		{
			get
			{
				return this.usedMemory;
			}
			set
			{
				this.usedMemory = value;
			}
		}

		public TU32 TotalMemory
		{
			get
			{
				return this.totalMemory;
			}
			set
			{
				this.totalMemory = value;
			}
		}

		public override ushort Type_Id
		{
			get
			{
				return DataTypeCode;
			}
		}

		/// <summary>
		/// Each field gets a freshly constructed value, so a default instance has an object in
		/// every field for Equals to compare.
		/// </summary>
		public SystemStatus()
		{
			this.time = new TU32();
			this.cpuLoad = new TU8();
			this.usedMemory = new TU32();
			this.totalMemory = new TU32();
		}

		public SystemStatus(TU32 time, TU8 cpuLoad, TU32 usedMem, TU32 totalMem)
		{
			this.time = time;
			this.cpuLoad = cpuLoad;
			this.usedMemory = usedMem;
			this.totalMemory = totalMem;
		}

		/// <summary>
		/// Returning a constant keeps hashes equal for instances that Equals treats as equal.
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
			// Only an exact SystemStatus is compared field by field, stopping at the first field
			// that differs; other types fall back to the base comparison.
			if (obj.GetType() == typeof(SystemStatus))
			{
				SystemStatus other = (SystemStatus)obj;
				if (!this.time.Equals((object)other.time))
				{
					return false;
				}
				if (!this.cpuLoad.Equals((object)other.cpuLoad))
				{
					return false;
				}
				if (!this.usedMemory.Equals((object)other.usedMemory))
				{
					return false;
				}
				if (!this.totalMemory.Equals((object)other.totalMemory))
				{
					return false;
				}
				return true;
			}
			return base.Equals(obj);
		}

		public static bool operator ==(SystemStatus a, SystemStatus b)
		{
			// Both null gives true and one null gives false; otherwise the virtual Equals decides.
			if ((object)a == null || (object)b == null)
			{
				if ((object)a == null && (object)b == null)
				{
					return true;
				}
				return false;
			}
			return a.Equals((object)b);
		}

		public static bool operator !=(SystemStatus a, SystemStatus b)
		{
			return !(a == b);
		}

		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
				// The reads follow the stream layout of a U32, a U8, then two U32 values; changing
				// this order shifts every later field.
				Globals.UnPack<TU32>(reader, out this.time);
				Globals.UnPack<TU8>(reader, out this.cpuLoad);
				Globals.UnPack<TU32>(reader, out this.usedMemory);
				Globals.UnPack<TU32>(reader, out this.totalMemory);
				base.Parsed = ParsedStatus.Complete;
			}
			catch (Exception)
			{
				// Fields read before the failure keep their new values, so a Failed instance can
				// hold a mix of new and earlier data.
				base.Parsed = ParsedStatus.Failed;
				throw;
			}
		}
	}
}
