/*
 * Asks the device for its status, which StatusResponse returns under the same function id 13 and
 * interface id 11. The request body is empty.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
	[Request]
	internal class StatusRequest : DeviceRequest<StatusRequest>
	{
		public const byte FunctionCode = 13;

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

		public override void ToBinaryStream(BinaryWriter writer)
		{
		}

		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
				// Nothing is read from the stream, so the request is marked Complete immediately.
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
