/*
 * Sends command 55, named StopPositioning, with an empty payload: writing produces no bytes, and
 * parsing ignores the stream and count and then marks the message complete.
 */
namespace DeviceMessages
{
	using Brimeto.Types;
	using Brimeto.Types.Devices;
	using System;
	using System.ComponentModel;
	using System.IO;

	[Request]
	internal class StopPositioningRequest2 : DeviceRequest<StopPositioningRequest2>
	{
		public const byte CommandId = 55;

		public StopPositioningRequest2()
		{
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
				// Same value as CommandId and as StopPositioningResponse2's Func_Id.
				return 55;
			}
		}

		public override string Func_Name
		{
			get
			{
				return "StopPositioning";
			}
		}

		public override byte Func_InterfaceId
		{
			get
			{
				return 14;
			}
		}

		public override TU16 DefaultTimeOut
		{
			get
			{
				// Zero, like every command here except 58 and 59, which return five.
				return (TU16)0;
			}
		}

		public override void ToBinaryStream(BinaryWriter writer)
		{
		}

		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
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
