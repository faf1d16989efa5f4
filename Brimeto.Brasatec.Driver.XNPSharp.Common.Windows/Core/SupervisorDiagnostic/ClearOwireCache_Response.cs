/*
 * Carries the reply to ClearOwireCache, using the same id 16, interface 254 and default timeout as
 * the request, with a single flag as payload. ToBinaryStream writes the flag and ParseBinaryStream
 * reads it, recording the outcome in Parsed.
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
	internal class ClearOwireCache_Response : DeviceResponse<ClearOwireCache_Response>
	{
		/// <summary>
		/// The parameterless constructor builds a default instance, so ToBinaryStream has an object
		/// to write.
		/// </summary>
		private TBool requireRestart;
		
		public const byte Id = 16;
		
		public ClearOwireCache_Response()
		{
			requireRestart = new TBool();
		}
		
		public ClearOwireCache_Response(TBool requireRestart)
		{
			this.requireRestart = requireRestart;
		}

		public TBool RequireRestart { get { return requireRestart; } set { requireRestart = value; } }

		[DefaultValue(false)]
		public override bool IsInternal { get { return false; } }


		public override byte Func_Id { get { return Id; } }

		public override string Func_Name { get { return "ClearOwireCache"; } }

		public override byte Func_InterfaceId { get { return 254; } }

		public override TU16 DefaultTimeOut { get { return 3; } }

				
		public override void ToBinaryStream(BinaryWriter writer)
		{ 
			try
			{
				this.requireRestart.ToBinaryStream(writer);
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
				// On success Parsed is Complete. An exception from UnPack sets Parsed to Failed
				// and propagates to the caller.
				Globals.UnPack(reader, out requireRestart);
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
