/*
 * Carries the reply to StatusRequest (function id 13), whose whole payload is one DeviceSettings
 * object. ToBinaryStream lets that object serialize itself. ParseBinaryStream replaces the field
 * with the object produced by Globals.UnPack.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
	[Response]
	internal class StatusResponse : DeviceResponse<StatusResponse>
	{
		private DeviceSettings status;

		public const byte FunctionCode = 13;

		public DeviceSettings Status
		{
			get
			{
				return this.status;
			}
			set
			{
				this.status = value;
			}
		}

		[DefaultValue(false)]
		public override bool IsInternal
		{
			get
			{
				return false;
			}
		}

		public override byte Func_Id
		{
			get
			{
				return FunctionCode;
			}
		}

		public override string Func_Name
		{
			get
			{
				return "Status";
			}
		}

		public override byte Func_InterfaceId
		{
			get
			{
				return 11;
			}
		}

		public override TU16 DefaultTimeOut
		{
			get
			{
				return 0;
			}
		}

		public StatusResponse()
		{
			// Starts with a new DeviceSettings, so ToBinaryStream has an object to call on a
			// default-built response.
			this.status = new DeviceSettings();
		}

		public StatusResponse(DeviceSettings status)
		{
			this.status = status;
		}

		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				this.status.ToBinaryStream(writer);
			}
			catch (Exception)
			{
				throw;
			}
		}

		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
				Globals.UnPack<DeviceSettings>(reader, out this.status);
				// Complete follows a successful unpack. Errors set Failed and are rethrown
				// unchanged.
				base.Parsed = ParsedStatus.Complete;
			}
			catch (Exception)
			{
				base.Parsed = ParsedStatus.Failed;
				throw;
			}
		}
	}
}
