/*
 * Sends command 57 with an empty payload: ToBinaryStream writes nothing, and ParseBinaryStream
 * reads nothing before marking the message complete. EstimateScanBatteryLifeTimeResponse declares
 * the same command number and carries the lifetime value back.
 */
namespace DeviceMessages
{
	using Brimeto.Types;
	using Brimeto.Types.Devices;
	using System;
	using System.ComponentModel;
	using System.IO;

	[Request]
	internal class EstimateScanBatteryLifeTimeRequest : DeviceRequest<EstimateScanBatteryLifeTimeRequest>
	{
		/// <summary>
		/// Same number that Func_Id returns as a literal and that the matching response declares.
		/// </summary>
		public const byte CommandId = 57;

		public EstimateScanBatteryLifeTimeRequest()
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
				return 57;
			}
		}

		public override string Func_Name
		{
			get
			{
				return "EstimateScanBatteryLifeTime";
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
