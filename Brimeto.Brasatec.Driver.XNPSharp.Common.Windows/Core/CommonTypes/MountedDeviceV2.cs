/*
 * Holds one mounted device as a [Data] device value: a capability id, a serial, a type, a hub
 * chain and a service info string. ToBinaryStream writes the five fields in declaration order.
 * ParseBinaryStream reads them back through Globals.UnPack in the same order, so the two methods
 * must change together when a field is added or moved. Equality compares all five fields, and the
 * == and != operators handle null before they call Equals.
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
	internal class MountedDeviceV2 : DeviceValueType
	{
		public MountedDeviceV2()
		{
			// Each field starts as a new wrapper object, so Equals and ToBinaryStream always have
			// a non-null field to call on.
			deviceCapabilityId = new TU16();
			deviceSerial = new TU32();
			deviceType = new TU8();
			hubChain = new TU32();
			serviceInfo = new TStringA();
		}
		public MountedDeviceV2(TU16 deviceCapabilityId ,TU32 deviceSerial ,TU8 deviceType ,TU32 hubChain ,TStringA serviceInfo )
		{
			this.deviceCapabilityId = deviceCapabilityId;
			this.deviceSerial = deviceSerial;
			this.deviceType = deviceType;
			this.hubChain = hubChain;
			this.serviceInfo = serviceInfo;
		}
		public TU16 DeviceCapabilityId 
		{
			get { return  deviceCapabilityId; } 
			set { deviceCapabilityId = value; } 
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
		public TU32 HubChain 
		{
			get { return  hubChain; } 
			set { hubChain = value; } 
		}
		public TStringA ServiceInfo 
		{
			get { return  serviceInfo; } 
			set { serviceInfo = value; } 
		}
		/// <summary>
		/// new hides the base class's TypeId, and Type_Id returns this constant for instances.
		/// </summary>
		new 
		public const ushort TypeId = 65;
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
			if(!(obj.GetType() == typeof(MountedDeviceV2)))
				return base.Equals(obj);
			MountedDeviceV2 rhs = (MountedDeviceV2)obj;
			if(!(deviceCapabilityId.Equals(rhs.deviceCapabilityId)))
				return false;
			if(!(deviceSerial.Equals(rhs.deviceSerial)))
				return false;
			if(!(deviceType.Equals(rhs.deviceType)))
				return false;
			if(!(hubChain.Equals(rhs.hubChain)))
				return false;
			if(!(serviceInfo.Equals(rhs.serviceInfo)))
				return false;
			return true;
		}
		public static bool operator==(MountedDeviceV2 a, MountedDeviceV2 b)
		{
			// Two nulls compare equal, and one null against an instance is unequal.
			if(((object)a == null) || ((object)b == null))
				return (object)a == (object)b;
			return a.Equals(b);
		}
		public static bool operator!=(MountedDeviceV2 a, MountedDeviceV2 b)
		{
			return !(a == b);
		}
		public override void ToBinaryStream(BinaryWriter writer)
		{
			try 
			{
				// This write order sets the byte layout. The capability id comes first and the
				// service info last, matching the reads in ParseBinaryStream.
				deviceCapabilityId.ToBinaryStream(writer);
				deviceSerial.ToBinaryStream(writer);
				deviceType.ToBinaryStream(writer);
				hubChain.ToBinaryStream(writer);
				serviceInfo.ToBinaryStream(writer);
			}
			catch (System.Exception)
			{
				throw;
			}
		}
		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
				Globals.UnPack(reader, out deviceCapabilityId);
				Globals.UnPack(reader, out deviceSerial);
				Globals.UnPack(reader, out deviceType);
				Globals.UnPack(reader, out hubChain);
				Globals.UnPack(reader, out serviceInfo);
				// Complete is set only after all five reads succeed. If a read throws part way,
				// the fields already read keep their new values, Parsed becomes Failed, and the
				// exception is rethrown.
				Parsed = ParsedStatus.Complete;
			}
			catch (System.Exception)
			{
				Parsed = ParsedStatus.Failed;
				throw;
			}
		}
	
		private TU16 deviceCapabilityId;
		private TU32 deviceSerial;
		private TU8 deviceType;
		private TU32 hubChain;
		private TStringA serviceInfo;
	}
} // namespace Brimeto.Core.CommonTypes
