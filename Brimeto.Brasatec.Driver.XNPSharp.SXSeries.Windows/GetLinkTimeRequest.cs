/*
 * Builds a request with function id 42 on interface 50 that has no payload. ToBinaryStream writes
 * nothing, and ParseBinaryStream reads nothing and only sets Parsed. GetLinkTimeResponse carries
 * the answer under the same id.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Contracts;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
	[Request]
	internal class GetLinkTimeRequest : DeviceRequest<GetLinkTimeRequest>
	{
		public const byte GetLinkTimeId = 42;

		[DefaultValue(false)]
		public override bool IsInternal => false;

		public override byte Func_Id => 42;

		public override string Func_Name => "GetLinkTime";

		public override byte Func_InterfaceId => 50;

		public override TU16 DefaultTimeOut => 0;

		/// <summary>
		/// Left empty because the request body is zero bytes long.
		/// </summary>
		public override void ToBinaryStream(BinaryWriter writer)
		{
		}

		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
		    try
		    {
		        // The reader and count are not used, so parsing always succeeds at once.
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
