/*
 * Carries the reply to StartVideo: a header blob followed by the acquisition settings.
 * ToBinaryStream and ParseBinaryStream both use the order header then settings. ParseBinaryStream
 * marks Parsed complete only once both are read. Func_Id 2, interface 0x1B, name "StartVideo" and
 * a DefaultTimeOut of 10 are the same as in StartVideoRequest.
 */
using System;
using System.IO;
using System.ComponentModel;
using Brimeto.Types;
using Brimeto.Types.Devices;
using Brimeto.Core.FileTransfer;
using Brimeto.Core.XnpProtocol;
using Brimeto.Core.CommonTypes;

namespace DeviceMessages
{
	[System.Obsolete()]
	[ResponseAttribute()]
	internal class StartVideoResponse : DeviceResponse<StartVideoResponse>
	{
		private TBlob header;
		private ImageAcquisitionSettings imageProperties;
		/// <summary>
		/// Same value as StartVideoRequest.StartFuncId, returned by Func_Id.
		/// </summary>
		public const byte StartFuncId = 2;
		public StartVideoResponse()
		{
			header = new TBlob();
			imageProperties = new ImageAcquisitionSettings();
		}

		/// <summary>
		/// The imgProperties argument becomes imageProperties; both values are stored as passed.
		/// </summary>
		public StartVideoResponse(TBlob header, ImageAcquisitionSettings imgProperties)
		{
			this.header = header;
			this.imageProperties = imgProperties;
		}

		public TBlob Header
		{
			get
			{
				return header;
			}
			set
			{
				header = value;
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

		public ImageAcquisitionSettings ImageProperties
		{
			get
			{
				return imageProperties;
			}
			set
			{
				imageProperties = value;
			}
		}

		public override byte Func_Id
		{
			get
			{
				return StartFuncId;
			}
		}

		public override Brimeto.Types.TU16 DefaultTimeOut
		{
			get
			{
				return (TU16)10;
			}
		}

		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				///Write all members
				/// Header
				header.ToBinaryStream(writer);

				/// ImgProperties
				imageProperties.ToBinaryStream(writer);

			}
			catch (Exception ex)
			{
				throw;
			}
		}

		/// <summary>
		/// The header blob is unpacked first, so all of its bytes must be consumed before the
		/// settings can be read.
		/// </summary>
		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
				///Read all members
				/// Header
				Globals.UnPack<TBlob>(reader, out header);

				/// ImgProperties
				Globals.UnPack<ImageAcquisitionSettings>(reader, out imageProperties);

				Parsed = ParsedStatus.Complete;

				return;
			}
			catch (Exception ex)
			{
				// Records the failure on the message, then rethrows so the caller still sees the
				// original exception.
				Parsed = ParsedStatus.Failed;
				throw;
			}
		}

		public override string Func_Name
		{
			get
			{
				return "StartVideo";
			}
		}

		public override byte Func_InterfaceId
		{
			get
			{
				return 0x1B;
			}
		}
	}
}
