/*
 * Answers command 58 with one TStringA, named as a scan header file name. Parsing unpacks that
 * string and marks the message complete. Writing sends it through its DeviceValueType serializer,
 * so both directions handle the same single field.
 */
namespace DeviceMessages
{
	using Brimeto.Types;
	using Brimeto.Types.Devices;
	using System;
	using System.ComponentModel;
	using System.IO;

	[Response]
	internal class StartScanPlanarFrameAngularResolutionResponse : DeviceResponse<StartScanPlanarFrameAngularResolutionResponse>
	{
		private TStringA scanHeaderFileName;

		public const byte CommandId = 58;

		public StartScanPlanarFrameAngularResolutionResponse()
		{
			// Default instance, so ScanHeaderFileName has a value before parsing.
			this.scanHeaderFileName = new TStringA();
		}

		public StartScanPlanarFrameAngularResolutionResponse(TStringA scanHeaderFileName)
		{
			this.scanHeaderFileName = scanHeaderFileName;
		}

		public TStringA ScanHeaderFileName
		{
			get
			{
				return this.scanHeaderFileName;
			}
			set
			{
				this.scanHeaderFileName = value;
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
				return "StartScanPlanarFrameAngularResolution";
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
				((DeviceValueType)this.scanHeaderFileName).ToBinaryStream(writer);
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
				// If UnPack throws, the message is marked Failed and the exception continues to
				// the caller; Complete is set only after the string is read.
				Globals.UnPack<TStringA>(reader, out this.scanHeaderFileName);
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
