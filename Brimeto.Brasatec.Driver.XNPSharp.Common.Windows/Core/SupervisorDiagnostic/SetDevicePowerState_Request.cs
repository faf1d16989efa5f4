/*
 * Asks for a device, given by a type byte and a serial number, to be put into a given power state,
 * as function 15 on interface 254. ToBinaryStream writes type, serial and state in that order.
 * ParseBinaryStream reads them back in the same order and marks Parsed Complete or Failed. Its
 * default timeout of 34 is larger than that of the other requests in this group.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;
using Brimeto.Core.XnpInternal;
using Brimeto.Core;

namespace Brimeto.Core.SupervisorDiagnostic
{
	[Request]
	internal class SetDevicePowerState_Request : DeviceRequest<SetDevicePowerState_Request>
	{
		private TU8 deviceType;
		private TU32 deviceSerial;
		private DevicePowerState devicePowerState;
		
		public const byte Id = 15;
		
		public SetDevicePowerState_Request()
		{
			deviceType = new TU8();
			deviceSerial = new TU32();
			// A default request asks for DevicePowerState.None.
			devicePowerState = DevicePowerState.None;
		}
		
		public SetDevicePowerState_Request(TU8 deviceType, TU32 deviceSerial, DevicePowerState devicePowerState)
		{
			this.deviceType = deviceType;
			this.deviceSerial = deviceSerial;
			this.devicePowerState = devicePowerState;
		}

		public TU8 DeviceType { get { return deviceType; } set { deviceType = value; } }
		public TU32 DeviceSerial { get { return deviceSerial; } set { deviceSerial = value; } }
		public DevicePowerState DevicePowerState { get { return devicePowerState; } set { devicePowerState = value; } }

		[DefaultValue(false)]
		public override bool IsInternal { get { return false; } }


		/// <summary>
		/// Func_Id returns the Id constant, since request and response are paired by this number.
		/// </summary>
		public override byte Func_Id { get { return Id; } }

		public override string Func_Name { get { return "SetDevicePowerState"; } }

		public override byte Func_InterfaceId { get { return 254; } }

		public override TU16 DefaultTimeOut { get { return 34; } }

				
		public override void ToBinaryStream(BinaryWriter writer)
		{ 
			try
			{
				this.deviceType.ToBinaryStream(writer);
				this.deviceSerial.ToBinaryStream(writer);
				// The power state is written through the enum helper, after the two numeric
				// fields.
				CalrivoSerializeRoot.WriteEnum<DevicePowerState>(this.devicePowerState, writer);
			} 
			catch (Exception ) 
			{ 
				throw; 
			}
		}

		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try 
			{
				// Fields are read strictly in write order. A failure at any step leaves the later
				// fields with their earlier values and sets Parsed to Failed.
				Globals.UnPack(reader, out deviceType);
				Globals.UnPack(reader, out deviceSerial);
				devicePowerState = (DevicePowerState)CalrivoSerializeRoot.ReadEnum<DevicePowerState>(reader);
				this.Parsed = ParsedStatus.Complete;
			} 
			catch (Exception ) 
			{ 
				Parsed = ParsedStatus.Failed;
				throw; 
			}
		}

	}
	
}
