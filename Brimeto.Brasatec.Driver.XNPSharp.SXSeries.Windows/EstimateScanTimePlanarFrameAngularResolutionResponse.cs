/*
 * Holds the answer to command 59, a single ScanProgress estimate. ParseBinaryStream unpacks that
 * one structure and marks the message complete. ToBinaryStream writes it back through
 * ScanProgress's own serializer, so both directions use the same layout.
 */
namespace DeviceMessages
{
	using Brimeto.Types;
	using Brimeto.Types.Devices;
	using System;
	using System.ComponentModel;
	using System.IO;

	[Response]
	internal class EstimateScanTimePlanarFrameAngularResolutionResponse : DeviceResponse<EstimateScanTimePlanarFrameAngularResolutionResponse>
	{
		private ScanProgress estimation;

		public const byte CommandId = 59;

		public EstimateScanTimePlanarFrameAngularResolutionResponse()
		{
			// Default estimate, so Estimation has a value before the first parse.
			this.estimation = new ScanProgress();
		}

		public EstimateScanTimePlanarFrameAngularResolutionResponse(ScanProgress estimation)
		{
			this.estimation = estimation;
		}

		public ScanProgress Estimation
		{
			get
			{
				return this.estimation;
			}
			set
			{
				this.estimation = value;
			}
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
				return CommandId;
			}
		}

		public override string Func_Name
		{
			get
			{
				return "EstimateScanTimePlanarFrameAngularResolution";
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
				return (TU16)5;
			}
		}

		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				this.estimation.ToBinaryStream(writer);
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
				// An exception from UnPack leaves Parsed set to Failed and is then passed on to
				// the caller; on success, Complete is set only after the field is filled.
				Globals.UnPack<ScanProgress>(reader, out this.estimation);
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
