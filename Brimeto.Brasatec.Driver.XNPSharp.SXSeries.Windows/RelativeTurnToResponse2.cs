/*
 * Answers command 56 with no payload: nothing is written, and parsing reads nothing from the
 * stream and only marks the message complete. Only its arrival and parse status carry information.
 */
namespace DeviceMessages
{
	using Brimeto.Types;
	using Brimeto.Types.Devices;
	using System;
	using System.ComponentModel;
	using System.IO;

	[Response]
	internal class RelativeTurnToResponse2 : DeviceResponse<RelativeTurnToResponse2>
	{
		public const byte CommandId = 56;

		public RelativeTurnToResponse2()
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
				// Returns the literal 56, equal to CommandId.
				return 56;
			}
		}

		public override string Func_Name
		{
			get
			{
				return "RelativeTurnTo";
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
