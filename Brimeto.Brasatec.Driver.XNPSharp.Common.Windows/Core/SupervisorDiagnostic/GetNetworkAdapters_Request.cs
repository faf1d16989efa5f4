/*
 * Describes the GetNetworkAdapters request, function 17 on interface 254, which carries no
 * payload: ToBinaryStream writes nothing and ParseBinaryStream reads nothing.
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
	internal class GetNetworkAdapters_Request : DeviceRequest<GetNetworkAdapters_Request>
	{
		
		public const byte Id = 17;
		
		public GetNetworkAdapters_Request()
		{
		}
		

		[DefaultValue(false)]
		public override bool IsInternal { get { return false; } }


		public override byte Func_Id { get { return Id; } }

		public override string Func_Name { get { return "GetNetworkAdapters"; } }

		public override byte Func_InterfaceId { get { return 254; } }

		/// <summary>
		/// The default timeout is 0 here, unlike the ClearOwireCache pair, which uses 3.
		/// </summary>
		public override TU16 DefaultTimeOut { get { return 0; } }

				
		public override void ToBinaryStream(BinaryWriter writer)
		{ 
		}

		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try 
			{
				// Nothing is read, so parsing marks the request Complete without touching the
				// reader or using count.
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
