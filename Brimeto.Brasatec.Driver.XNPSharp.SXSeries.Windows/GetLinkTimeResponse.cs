/*
 * Holds the reply to function 42 on interface 50, a single TStringA link time. It is written and
 * parsed as one string, and the parse result is recorded in the base Parsed status.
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
	internal class GetLinkTimeResponse : DeviceResponse<GetLinkTimeResponse>
	{
		private TStringA linkTime;

		public const byte GetLinkTimeId = 42;

		public TStringA LinkTime
		{
			get
			{
				return linkTime;
			}
			set
			{
				linkTime = value;
			}
		}

		[DefaultValue(false)]
		public override bool IsInternal => false;

		public override byte Func_Id => 42;

		public override string Func_Name => "GetLinkTime";

		public override byte Func_InterfaceId => 50;

		public override TU16 DefaultTimeOut => 0;

		public GetLinkTimeResponse()
		{
			linkTime = new TStringA();
		}

		/// <summary>
		/// The value passed in as linkDataTime becomes the linkTime field, which the LinkTime
		/// property exposes.
		/// </summary>
		public GetLinkTimeResponse(TStringA linkDataTime)
		{
			linkTime = linkDataTime;
		}

		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				// The only bytes written are the string's own encoding.
				linkTime.ToBinaryStream(writer);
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
		        // count is ignored; the string is read with Globals.UnPack.
		        Globals.UnPack(reader, out linkTime);
		        base.Parsed = ParsedStatus.Complete;
		    }
		    catch (Exception)
		    {
		        // A failed read is recorded as Failed, and the exception is then passed on.
		        base.Parsed = ParsedStatus.Failed;
		        throw;
		    }
		}
	}
}
