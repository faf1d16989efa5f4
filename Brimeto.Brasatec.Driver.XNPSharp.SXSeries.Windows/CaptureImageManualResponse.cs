/*
 * Holds the reply to a manual capture: the image's file name, the FileArea it belongs to and the
 * acquisition settings used. Both ToBinaryStream and ParseBinaryStream walk the fields in the
 * order name, area, settings, so that order is the wire format. Func_Id 1, interface 0x1B, name
 * "CaptureImageManual" and a DefaultTimeOut of 60 all match CaptureImageManualRequest.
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
	internal class CaptureImageManualResponse : DeviceResponse<CaptureImageManualResponse>
	{
		private TStringA imageFileName;
		private FileArea fileArea;
		private ImageAcquisitionSettings imageProperties;
		/// <summary>
		/// Same value as CaptureImageManualRequest.CaptureFuncId, returned by Func_Id.
		/// </summary>
		public const byte CaptureFuncId = 1;
		/// <summary>
		/// Area defaults to FileArea.Images, and the name and settings start as newly constructed
		/// objects rather than null.
		/// </summary>
		public CaptureImageManualResponse()
		{
			imageFileName = new TStringA();
			fileArea = FileArea.Images;
			imageProperties = new ImageAcquisitionSettings();
		}

		/// <summary>
		/// imgProperties is stored as imageProperties; nothing is checked or copied here.
		/// </summary>
		public CaptureImageManualResponse(TStringA imageFileName, FileArea fileArea, ImageAcquisitionSettings imgProperties)
		{
			this.imageFileName = imageFileName;
			this.fileArea = fileArea;
			this.imageProperties = imgProperties;
		}

		public TStringA ImageFileName
		{
			get
			{
				return imageFileName;
			}
			set
			{
				imageFileName = value;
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

		public FileArea FileArea
		{
			get
			{
				return fileArea;
			}
			set
			{
				fileArea = value;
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
				return CaptureFuncId;
			}
		}

		public override Brimeto.Types.TU16 DefaultTimeOut
		{
			get
			{
				return (TU16)60;
			}
		}

		/// <summary>
		/// The area enum sits between two self-serializing fields, so a reader must consume the
		/// whole file name before it can reach it.
		/// </summary>
		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				///Write all members
				/// ImageFileName
				imageFileName.ToBinaryStream(writer);

				/// FileArea
				CalrivoSerializeRoot.WriteEnum<FileArea>(fileArea, writer);

				/// ImgProperties
				imageProperties.ToBinaryStream(writer);

			}
			catch (Exception ex)
			{
				throw;
			}
		}

		/// <summary>
		/// Reads in the same order ToBinaryStream writes; if the order were swapped, the area would
		/// be read from the file name's bytes.
		/// </summary>
		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
				///Read all members
				/// ImageFileName
				Globals.UnPack<TStringA>(reader, out imageFileName);

				/// FileArea
				fileArea = (FileArea)CalrivoSerializeRoot.ReadEnum<FileArea>(reader);

				/// ImgProperties
				Globals.UnPack<ImageAcquisitionSettings>(reader, out imageProperties);

				// Set only after the name, area and settings were all read without an exception.
				Parsed = ParsedStatus.Complete;

				return;
			}
			catch (Exception ex)
			{
				// Failure is recorded on the message before the exception leaves, so callers can
				// inspect Parsed after catching it.
				Parsed = ParsedStatus.Failed;
				throw;
			}
		}

		public override string Func_Name
		{
			get
			{
				return "CaptureImageManual";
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
