/*
 * Describes the StopCapturing reply, function 9 on interface 39 with a default timeout of 0. It
 * has no fields.
 */
using System;
using System.IO;
using System.Runtime.CompilerServices;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
	[Response]
	internal class StopCapturingResponse : DeviceResponse<StopCapturingResponse>
	{
		public const byte FunctionCode = 9;

		public StopCapturingResponse()
		{
		}

		[System.ComponentModel.DefaultValue(false)]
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
				return "StopCapturing";
			}
		}

		public override byte Func_InterfaceId
		{
			get
			{
				return 39;
			}
		}

		public override TU16 DefaultTimeOut
		{
			get
			{
				return 0;
			}
		}

		/// <summary>
		/// Empty, as the reply has no payload to write.
		/// </summary>
		public override void ToBinaryStream(BinaryWriter writer)
		{
		}

		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
				// Marks the reply Complete without reading from reader or looking at count.
				base.Parsed = ParsedStatus.Complete;
			}
			catch (Exception ex)
			{
				base.Parsed = ParsedStatus.Failed;
				throw;
			}
		}
	}
}
