/*
 * Answers command 54 with an empty body: ToBinaryStream writes no bytes and ParseBinaryStream
 * consumes none, so the message carries only its identity and parse status.
 */
namespace DeviceMessages
{
	using Brimeto.Types;
	using Brimeto.Types.Devices;
	using System;
	using System.ComponentModel;
	using System.IO;

	[Response]
	internal class StopMeasurementResponse2 : DeviceResponse<StopMeasurementResponse2>
	{
		public const byte CommandId = 54;

		public StopMeasurementResponse2()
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
				// Matches CommandId and the request's Func_Id of 54.
				return 54;
			}
		}

		public override string Func_Name
		{
			get
			{
				return "StopMeasurement";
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

		/// <summary>
		/// Parsed becomes Complete unconditionally; the catch sets Failed and rethrows only if that
		/// assignment throws.
		/// </summary>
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
