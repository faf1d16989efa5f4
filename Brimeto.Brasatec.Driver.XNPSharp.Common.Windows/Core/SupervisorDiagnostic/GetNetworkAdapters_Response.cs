/*
 * Carries the adapter list returned for GetNetworkAdapters, under the request's id 17 and
 * interface 254. Both serialization methods handle one NetworkAdapterInfo array, so the reply body
 * is that array and nothing else.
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
	internal class GetNetworkAdapters_Response : DeviceResponse<GetNetworkAdapters_Response>
	{
		/// <summary>
		/// This is empty after the parameterless constructor. A response built for parsing gets its
		/// contents only when ParseBinaryStream replaces this field.
		/// </summary>
		private TArray<NetworkAdapterInfo> adapters;
		
		public const byte Id = 17;
		
		public GetNetworkAdapters_Response()
		{
			adapters = new TArray<NetworkAdapterInfo>();
		}
		
		public GetNetworkAdapters_Response(TArray<NetworkAdapterInfo> adapters)
		{
			this.adapters = adapters;
		}

		public NetworkAdapterInfo[] Adapters { get { return adapters; } set { adapters = value; } }

		[DefaultValue(false)]
		public override bool IsInternal { get { return false; } }


		public override byte Func_Id { get { return Id; } }

		public override string Func_Name { get { return "GetNetworkAdapters"; } }

		public override byte Func_InterfaceId { get { return 254; } }

		public override TU16 DefaultTimeOut { get { return 0; } }

				
		public override void ToBinaryStream(BinaryWriter writer)
		{ 
			try
			{
				this.adapters.ToBinaryStream(writer);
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
				// The whole body is unpacked as one array. The count argument is not consulted, so
				// any length must come from what UnPack reads from the stream.
				Globals.UnPack(reader, out adapters);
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
