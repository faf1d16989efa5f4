using System;
using System.IO;
using System.Runtime.CompilerServices;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
	/// <summary>
	/// Response to command 3 on interface 39. It carries one ExposureSettings2 block read from the
	/// device, and its default timeout is 0.
	/// </summary>
	[Response]
	[Obsolete]
	internal class GetExposureResponse : DeviceResponse<GetExposureResponse>
	{
		private ExposureSettings2 exposureSettings;

		public const byte FunctionCode = 3;

		/// <summary>
		/// Starts with a new ExposureSettings2 so that ToBinaryStream has a value to write before
		/// any parse.
		/// </summary>
		public GetExposureResponse()
		{
			this.exposureSettings = new ExposureSettings2();
		}

		public GetExposureResponse(ExposureSettings2 exposureSettings)
		{
			this.exposureSettings = exposureSettings;
		}

		public ExposureSettings2 ExposureSettings2
		{
			get
			{
				return this.exposureSettings;
			}
			set
			{
				this.exposureSettings = value;
			}
		}

		[System.ComponentModel.DefaultValue(false)]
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
				return "GetExposure";
			}
		}

		public override byte Func_InterfaceId
		{
			get
			{
				return 39;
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
			try
			{
				this.exposureSettings.ToBinaryStream(writer);
			}
			catch (Exception ex)
			{
				throw;
			}
		}

		/// <summary>
		/// Unpacks the settings and marks the message parsed. The count argument is not consulted.
		/// On any read error Parsed becomes Failed and the exception is rethrown.
		/// </summary>
		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
				Globals.UnPack<ExposureSettings2>(reader, out this.exposureSettings);
				base.Parsed = ParsedStatus.Complete;
			}
			catch (Exception ex)
			{
				base.Parsed = ParsedStatus.Failed;
				throw;
			}
		}
	}
}
