/*
 * Holds a device serial, a device type and a TArray of CapabilityV2 entries as one [Data] device
 * value. ParseBinaryStream fills the three fields from a BinaryReader through Globals.UnPack, in
 * the order serial, type, capabilities, and records the outcome in Parsed. Equality compares the
 * fields one by one, and == and != deal with null before calling Equals.
 */
using System;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;
using Brimeto.Brasatec.Driver.XNPCommon;
using Brimeto.Core.CommonTypes;
using Brimeto.Core.Supervisor;
using Brimeto.Core.SupervisorDiagnostic;
using Brimeto.Core.WirelessNetworking;
using Brimeto.Core.OneWireManagement;

namespace Brimeto.Core.CommonTypes
{
	[Data]
	internal class CapabilityListV2 : DeviceValueType
	{
		public CapabilityListV2()
		{
			deviceSerial = new TU32();
			deviceType = new TU8();
			capabilities = new TArray<CapabilityV2>();
		}
		public CapabilityListV2(TU32 deviceSerial ,TU8 deviceType ,TArray<CapabilityV2> capabilities )
		{
			this.deviceSerial = deviceSerial;
			this.deviceType = deviceType;
			this.capabilities = capabilities;
		}
		public TU32 DeviceSerial 
		{
			get { return  deviceSerial; } 
			set { deviceSerial = value; } 
		}
		public TU8 DeviceType 
		{
			get { return  deviceType; } 
			set { deviceType = value; } 
		}
		public CapabilityV2[] Capabilities 
		{
			// The casts convert between TArray<CapabilityV2> and CapabilityV2[], so callers work
			// with a plain array while the class stores the TArray.
			get { return (CapabilityV2[])capabilities; } 
			set { capabilities = (TArray<CapabilityV2>)value; } 
		}
		new 
		public const ushort TypeId = 66;
		public override ushort Type_Id
		{
			get { return TypeId; }
		}
		public override int GetHashCode()
		{
			// Every instance hashes to 0, so the hash agrees with Equals whatever the field
			// values.
			return unchecked(0);
		}
		public override bool Equals(object obj)
		{
			if(obj == null)
				return false;
			// Objects of any other runtime type, subclasses included, are judged by the base
			// class's Equals.
			if(!(obj.GetType() == typeof(CapabilityListV2)))
				return base.Equals(obj);
			CapabilityListV2 rhs = (CapabilityListV2)obj;
			if(!(deviceSerial.Equals(rhs.deviceSerial)))
				return false;
			if(!(deviceType.Equals(rhs.deviceType)))
				return false;
			if(!(capabilities.Equals(rhs.capabilities)))
				return false;
			return true;
		}
		public static bool operator==(CapabilityListV2 a, CapabilityListV2 b)
		{
			// Two nulls compare equal and one null against an instance is unequal, so Equals is
			// never called on null.
			if(((object)a == null) || ((object)b == null))
				return (object)a == (object)b;
			return a.Equals(b);
		}
		public static bool operator!=(CapabilityListV2 a, CapabilityListV2 b)
		{
			return !(a == b);
		}
		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
				Globals.UnPack(reader, out deviceSerial);
				Globals.UnPack(reader, out deviceType);
				Globals.UnPack(reader, out capabilities);
				Parsed = ParsedStatus.Complete;
			}
			catch (System.Exception)
			{
				// Fields read before the failure keep their new values; the exception is rethrown
				// after Parsed is marked Failed.
				Parsed = ParsedStatus.Failed;
				throw;
			}
		}
	
		private TU32 deviceSerial;
		private TU8 deviceType;
		private TArray<CapabilityV2> capabilities;
	}
} // namespace Brimeto.Core.CommonTypes
