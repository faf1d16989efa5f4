/*
 * Builds a request with function id 24 on interface 50 whose only payload is a TU8 bank number.
 * ToBinaryStream writes just that value. ParseBinaryStream reads it back and sets the base Parsed
 * status to Complete or Failed. It shares its id and name with FirmwareBankInfoResponse, which
 * carries the bank details.
 */
using System;

using System.ComponentModel;
using System.IO;
using Brimeto.Contracts;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
	[Request]
	internal class FirmwareBankInfoRequest : DeviceRequest<FirmwareBankInfoRequest>
	{
		private TU8 bank;

		/// <summary>
		/// Equals Func_Id and the id of FirmwareBankInfoResponse; changing one without the others
		/// breaks the pairing.
		/// </summary>
		public const byte FirmwareBankInfoId = 24;

		[DefaultValue(false)]
		public override bool IsInternal => false;

		public override byte Func_Id => 24;

		public override string Func_Name => "FirmwareBankInfo";

		public override byte Func_InterfaceId => 50;

		/// <summary>
		/// The timeout is 0 here, as in the response, while the ReadFunctionList pair uses 2.
		/// </summary>
		public override TU16 DefaultTimeOut => 0;

		public TU8 Bank
		{
			get
			{
				return bank;
			}
			set
			{
				bank = value;
			}
		}

		public FirmwareBankInfoRequest()
		{
			bank = new TU8();
		}

		public FirmwareBankInfoRequest(TU8 bank)
		{
			this.bank = bank;
		}

        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                bank.ToBinaryStream(writer);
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
		        Globals.UnPack(reader, out bank);
		        // Set only after the bank value has been read without error.
		        base.Parsed = ParsedStatus.Complete;
		    }
		    catch (Exception)
		    {
		        // A failed read leaves Parsed as Failed and rethrows the exception unchanged.
		        base.Parsed = ParsedStatus.Failed;
		        throw;
		    }
		}
	}
}
