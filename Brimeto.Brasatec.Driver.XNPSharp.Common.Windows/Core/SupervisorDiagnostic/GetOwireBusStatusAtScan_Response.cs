/*
 * Holds the one-wire bus status flags returned for GetOwireBusStatusAtScan. The flags are written
 * and read through CalrivoSerializeRoot's enum helpers, so the wire form is whatever those helpers
 * use for OneWireBusStatusFlags. ParseBinaryStream records success or failure in Parsed.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;
using Brimeto.Core;

namespace Brimeto.Core.SupervisorDiagnostic
{
	[Response]
	internal class GetOwireBusStatusAtScan_Response : DeviceResponse<GetOwireBusStatusAtScan_Response>
	{
		private OneWireBusStatusFlags busStatus;
		
		public const byte Id = 20;
		
		public GetOwireBusStatusAtScan_Response()
		{
			// A newly built response reports AllOk until a parse or the setter changes it.
			busStatus = OneWireBusStatusFlags.AllOk;
		}
		
		public GetOwireBusStatusAtScan_Response(OneWireBusStatusFlags busStatus)
		{
			this.busStatus = busStatus;
		}

		public OneWireBusStatusFlags BusStatus { get { return busStatus; } set { busStatus = value; } }

		[DefaultValue(false)]
		public override bool IsInternal { get { return false; } }


		public override byte Func_Id { get { return Id; } }

		public override string Func_Name { get { return "GetOwireBusStatusAtScan"; } }

		public override byte Func_InterfaceId { get { return 254; } }

		public override TU16 DefaultTimeOut { get { return 0; } }

				
		public override void ToBinaryStream(BinaryWriter writer)
		{ 
			try
			{
				CalrivoSerializeRoot.WriteEnum<OneWireBusStatusFlags>(this.busStatus, writer);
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
				// ReadEnum's result is cast back to the flags type before it is stored. If the
				// read throws, busStatus keeps its previous value and Parsed is set to Failed.
				busStatus = (OneWireBusStatusFlags)CalrivoSerializeRoot.ReadEnum<OneWireBusStatusFlags>(reader);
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
