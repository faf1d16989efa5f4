/*
 * Acknowledges StartScanRequest, matched by function id 1 and interface id 11. It carries no data
 * in either direction.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
	[Response]
	internal class StartScanResponse : DeviceResponse<StartScanResponse>
	{
		public const byte FunctionCode = 1;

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
				return "StartScan";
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

		public override void ToBinaryStream(BinaryWriter writer)
		{
		}

		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
				// With no fields, parsing marks the response Complete without reading anything
				// from the stream.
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
