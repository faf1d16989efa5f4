/*
 * Holds the reply to function 24 on interface 50, which describes one firmware bank. It carries a
 * magic id, a status and a crc, each as a raw TU32 paired with an enum description, followed by a
 * load address, an image size and four reserved TU32 words. ToBinaryStream writes all twelve
 * values in field order, with each enum placed right after its raw value. The defaults give every
 * TU32 a fresh object, and the three enums get the starting values noted in the constructor.
 */
using System;

using System.ComponentModel;
using System.IO;
using Brimeto.Contracts;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
	[Response]
	internal class FirmwareBankInfoResponse : DeviceResponse<FirmwareBankInfoResponse>
	{
		private TU32 magicId;

		private FwBankMagicIdDescr magicIdDescr;

		private TU32 status;

		private FwBankStatusDescr statusDescr;

		private TU32 crc;

		private FwBankCrcDescr crcDescr;

		private TU32 loadAddress;

		private TU32 imageSize;

		/// <summary>
		/// The reserved words are always written after imageSize; dropping one would shorten the
		/// written layout by one TU32 and shift nothing before it.
		/// </summary>
		private TU32 reserved0;

		private TU32 reserved1;

		private TU32 reserved2;

		private TU32 reserved3;

		/// <summary>
		/// Equals Func_Id and FirmwareBankInfoRequest's id, so both classes name the same function.
		/// </summary>
		public const byte FirmwareBankInfoId = 24;

		public TU32 MagicId
		{
			get
			{
				return magicId;
			}
			set
			{
				magicId = value;
			}
		}

		public FwBankMagicIdDescr MagicIdDescr
		{
			get
			{
				return magicIdDescr;
			}
			set
			{
				magicIdDescr = value;
			}
		}

		public TU32 Status
		{
			get
			{
				return status;
			}
			set
			{
				status = value;
			}
		}

		public FwBankStatusDescr StatusDescr
		{
			get
			{
				return statusDescr;
			}
			set
			{
				statusDescr = value;
			}
		}

		public TU32 Crc
		{
			get
			{
				return crc;
			}
			set
			{
				crc = value;
			}
		}

		public FwBankCrcDescr CrcDescr
		{
			get
			{
				return crcDescr;
			}
			set
			{
				crcDescr = value;
			}
		}

		public TU32 LoadAddress
		{
			get
			{
				return loadAddress;
			}
			set
			{
				loadAddress = value;
			}
		}

		public TU32 ImageSize
		{
			get
			{
				return imageSize;
			}
			set
			{
				imageSize = value;
			}
		}

		public TU32 Reserved0
		{
			get
			{
				return reserved0;
			}
			set
			{
				reserved0 = value;
			}
		}

		public TU32 Reserved1
		{
			get
			{
				return reserved1;
			}
			set
			{
				reserved1 = value;
			}
		}

		public TU32 Reserved2
		{
			get
			{
				return reserved2;
			}
			set
			{
				reserved2 = value;
			}
		}

		public TU32 Reserved3
		{
			get
			{
				return reserved3;
			}
			set
			{
				reserved3 = value;
			}
		}

		[DefaultValue(false)]
		public override bool IsInternal => false;

		public override byte Func_Id => 24;

		public override string Func_Name => "FirmwareBankInfo";

		public override byte Func_InterfaceId => 50;

		/// <summary>
		/// A timeout of 0, the same as the matching request.
		/// </summary>
		public override TU16 DefaultTimeOut => 0;

		public FirmwareBankInfoResponse()
		{
			magicId = new TU32();
			// The magic id description starts as FwBankMagicIdDescr.a, while the status and crc descriptions start
			// at their enum defaults.
			magicIdDescr = FwBankMagicIdDescr.a;
			status = new TU32();
			statusDescr = default(FwBankStatusDescr);
			crc = new TU32();
			crcDescr = default(FwBankCrcDescr);
			loadAddress = new TU32();
			imageSize = new TU32();
			reserved0 = new TU32();
			reserved1 = new TU32();
			reserved2 = new TU32();
			reserved3 = new TU32();
		}

		/// <summary>
		/// Parameters come in the same order in which ToBinaryStream writes the fields, and each is
		/// stored as given without checks.
		/// </summary>
		public FirmwareBankInfoResponse(TU32 magicId, FwBankMagicIdDescr magicIdDescr, TU32 status, FwBankStatusDescr statusDescr, TU32 crc, FwBankCrcDescr crcDescr, TU32 loadAddress, TU32 imageSize, TU32 reserved0, TU32 reserved1, TU32 reserved2, TU32 reserved3)
		{
			this.magicId = magicId;
			this.magicIdDescr = magicIdDescr;
			this.status = status;
			this.statusDescr = statusDescr;
			this.crc = crc;
			this.crcDescr = crcDescr;
			this.loadAddress = loadAddress;
			this.imageSize = imageSize;
			this.reserved0 = reserved0;
			this.reserved1 = reserved1;
			this.reserved2 = reserved2;
			this.reserved3 = reserved3;
		}

		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				// The write order is magicId, its description, status, its description, crc, its
				// description, loadAddress, imageSize and then reserved0 to reserved3; any reader
				// has to follow this same order.
				magicId.ToBinaryStream(writer);
				// Enums go through CalrivoSerializeRoot.WriteEnum, not through a ToBinaryStream
				// method on the field.
				CalrivoSerializeRoot.WriteEnum<FwBankMagicIdDescr>(magicIdDescr, writer);
				status.ToBinaryStream(writer);
				CalrivoSerializeRoot.WriteEnum<FwBankStatusDescr>(statusDescr, writer);
				crc.ToBinaryStream(writer);
				CalrivoSerializeRoot.WriteEnum<FwBankCrcDescr>(crcDescr, writer);
				loadAddress.ToBinaryStream(writer);
				imageSize.ToBinaryStream(writer);
				reserved0.ToBinaryStream(writer);
				reserved1.ToBinaryStream(writer);
				reserved2.ToBinaryStream(writer);
				reserved3.ToBinaryStream(writer);
			}
			catch (Exception)
			{
				// The bare throw passes on the original exception and its stack trace, and any
				// bytes already written to the stream stay there.
				throw;
			}
		}
	}
}
