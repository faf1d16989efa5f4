/*
 * Represents the GetOwireBusStatusAtScan request, function 20 on interface 254, with an empty
 * body: nothing is serialized, and parsing only marks the object Complete.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;
using Brimeto.Core;

namespace Brimeto.Core.SupervisorDiagnostic
{
	[Request]
	internal class GetOwireBusStatusAtScan_Request : DeviceRequest<GetOwireBusStatusAtScan_Request>
	{
		
		/// <summary>
		/// Func_Id returns this value, and the response class declares the same 20.
		/// </summary>
		public const byte Id = 20;
		
		public GetOwireBusStatusAtScan_Request()
		{
		}
		

		[DefaultValue(false)]
		public override bool IsInternal { get { return false; } }


		public override byte Func_Id { get { return Id; } }

		public override string Func_Name { get { return "GetOwireBusStatusAtScan"; } }

		public override byte Func_InterfaceId { get { return 254; } }

		public override TU16 DefaultTimeOut { get { return 0; } }

				
		public override void ToBinaryStream(BinaryWriter writer)
		{ 
		}

		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try 
			{
				// With no fields to read, the reader is left where it is and count is ignored.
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
