/*
 * Returns a single TU32 result for RunProcess under id 19 and interface 254. ToBinaryStream
 * serializes it and ParseBinaryStream restores it, setting Parsed according to whether unpacking
 * succeeded.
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
	internal class RunProcess_Response : DeviceResponse<RunProcess_Response>
	{
		/// <summary>
		/// Holds the raw value as received, and its meaning is not decoded in this class.
		/// </summary>
		private TU32 result;
		
		public const byte Id = 19;
		
		public RunProcess_Response()
		{
			result = new TU32();
		}
		
		public RunProcess_Response(TU32 result)
		{
			this.result = result;
		}

		public TU32 Result { get { return result; } set { result = value; } }

		[DefaultValue(false)]
		public override bool IsInternal { get { return false; } }


		public override byte Func_Id { get { return Id; } }

		public override string Func_Name { get { return "RunProcess"; } }

		public override byte Func_InterfaceId { get { return 254; } }

		public override TU16 DefaultTimeOut { get { return 3; } }

				
		public override void ToBinaryStream(BinaryWriter writer)
		{ 
			try
			{
				this.result.ToBinaryStream(writer);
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
				// count is ignored. Exactly one TU32 is unpacked, and then Parsed is set to
				// Complete.
				Globals.UnPack(reader, out result);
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
