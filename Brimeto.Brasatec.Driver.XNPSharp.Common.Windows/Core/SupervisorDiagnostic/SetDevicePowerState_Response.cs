/*
 * Returns the power state reported for SetDevicePowerState, with the request's id 15, interface
 * 254 and timeout 34. The state is kept in a field named result but exposed as DevicePowerState.
 * It is written and read with the CalrivoSerializeRoot enum helpers.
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
	[Response]
	internal class SetDevicePowerState_Response : DeviceResponse<SetDevicePowerState_Response>
	{
		/// <summary>
		/// This defaults to DevicePowerState.None, the same default the request uses.
		/// </summary>
		private DevicePowerState result;
		
		public const byte Id = 15;
		
		public SetDevicePowerState_Response()
		{
			result = DevicePowerState.None;
		}
		
		public SetDevicePowerState_Response(DevicePowerState devicePowerState)
		{
			result = devicePowerState;
		}

		public DevicePowerState DevicePowerState { get { return result; } set { result = value; } }

		[DefaultValue(false)]
		public override bool IsInternal { get { return false; } }


		public override byte Func_Id { get { return Id; } }

		public override string Func_Name { get { return "SetDevicePowerState"; } }

		public override byte Func_InterfaceId { get { return 254; } }

		public override TU16 DefaultTimeOut { get { return 34; } }

				
		public override void ToBinaryStream(BinaryWriter writer)
		{ 
			try
			{
				CalrivoSerializeRoot.WriteEnum<DevicePowerState>(this.result, writer);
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
				// The cast restores the enum type from ReadEnum's result. Complete is set only
				// after the assignment succeeds.
				result = (DevicePowerState)CalrivoSerializeRoot.ReadEnum<DevicePowerState>(reader);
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
