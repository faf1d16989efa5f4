/*
 * Carries the ClearOwireCache request as function 16 on interface 254. Its only payload is a list
 * of device instances. ToBinaryStream writes that list and ParseBinaryStream reads it back with
 * Globals.UnPack, so both sides must keep the same single-field layout.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;
using Brimeto.Core.CommonTypes;
using Brimeto.Core;

namespace Brimeto.Core.SupervisorDiagnostic
{
	[Request]
	internal class ClearOwireCache_Request : DeviceRequest<ClearOwireCache_Request>
	{
		/// <summary>
		/// The parameterless constructor sets this to a new empty array, so ToBinaryStream has an
		/// instance to call on for a default request.
		/// </summary>
		private TArray<DeviceInstance> filterDevices;
		
		public const byte Id = 16;
		
		public ClearOwireCache_Request()
		{
			filterDevices = new TArray<DeviceInstance>();
		}
		
		public ClearOwireCache_Request(TArray<DeviceInstance> filterDevices)
		{
			this.filterDevices = filterDevices;
		}

		/// <summary>
		/// The value is stored as a TArray but exposed as a plain array, so the getter and setter
		/// rely on conversions between the two types. Whatever is set here is what ToBinaryStream
		/// writes next.
		/// </summary>
		public DeviceInstance[] FilterDevices { get { return filterDevices; } set { filterDevices = value; } }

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
				this.filterDevices.ToBinaryStream(writer);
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
				// The unpacked array replaces the field. Parsed becomes Complete only if this call
				// returns; otherwise Failed is set and the exception is rethrown.
				Globals.UnPack(reader, out filterDevices);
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
