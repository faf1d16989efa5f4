/*
 * Sends command 54, named StopMeasurement, with no payload in either direction: nothing is
 * written, and parsing reads nothing before marking the message complete.
 */
namespace DeviceMessages
{
	using Brimeto.Types;
	using Brimeto.Types.Devices;
	using System;
	using System.ComponentModel;
	using System.IO;

	[Request]
	internal class StopMeasurementRequest2 : DeviceRequest<StopMeasurementRequest2>
	{
		public const byte CommandId = 54;

		public StopMeasurementRequest2()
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
				// Literal 54, equal to CommandId; StopMeasurementResponse2 uses the same number
				// and name.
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
		/// Any count is accepted, and the bytes are left unread in the reader.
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
