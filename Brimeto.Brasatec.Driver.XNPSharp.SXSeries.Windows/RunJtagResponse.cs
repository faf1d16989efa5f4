/*
 * Defines the response to function 43 on interface 50, which has no payload. ToBinaryStream writes
 * nothing. ParseBinaryStream ignores the reader and count and only sets Parsed to Complete.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Contracts;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
	[Response]
	internal class RunJtagResponse : DeviceResponse<RunJtagResponse>
	{
		public const byte RunJtagId = 43;

		[DefaultValue(false)]
		public override bool IsInternal => false;

		public override byte Func_Id => 43;

		public override string Func_Name => "RunJtag";

		public override byte Func_InterfaceId => 50;

		public override TU16 DefaultTimeOut => 0;

		/// <summary>
		/// The response body is zero bytes long, so there is nothing to write.
		/// </summary>
		public override void ToBinaryStream(BinaryWriter writer)
		{
		}

		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
		    try
		    {
		        // With no fields to read, the Failed branch below never runs for this response.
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
