/*
 * Carries a ReadFlash reply under function id 7 and interface 19: a TBlob of data followed by a
 * TU32 checksum. ToBinaryStream writes the blob, then the checksum. ParseBinaryStream reads them
 * in that order and marks Parsed Complete or Failed. The checksum is carried alongside the data
 * exactly as received.
 */
namespace DeviceMessages
{
	[Brimeto.Types.ResponseAttribute()]
	internal class ReadFlashResponse : Brimeto.Types.Devices.DeviceResponse<ReadFlashResponse>
	{
		
		private Brimeto.Types.TBlob _Data;
		
		private Brimeto.Types.TU32 _Csum;
		
		public const byte ReadFlashCommandId = (byte)7;
		
		public ReadFlashResponse()
		{
			_Data = new Brimeto.Types.TBlob();
			_Csum = new Brimeto.Types.TU32();
		}
		
		public ReadFlashResponse(Brimeto.Types.TBlob data, Brimeto.Types.TU32 csum)
		{
			this._Data = data;
			this._Csum = csum;
		}
		
		public Brimeto.Types.TBlob Data
		{
			get
			{
				return this._Data;
			}
			set
			{
				this._Data = value;
			}
		}
		
		public Brimeto.Types.TU32 Checksum
		{
			get
			{
				return this._Csum;
			}
			set
			{
				this._Csum = value;
			}
		}
		
		/// <summary>
		/// System.Boolean		IsInternal
		/// </summary>
		
		[System.ComponentModel.DefaultValueAttribute(false)]
		public override bool IsInternal
		{
			get
			{
				return false;
			}
		}
		
		/// <summary>
		/// System.Byte	FuncId	Function unique Id within same family Id.
		/// </summary>
		
		public override byte Func_Id
		{
			get
			{
				return (byte)7;
			}
		}
		
		/// <summary>
		/// System.String	FuncName	Function name.
		/// </summary>
		
		public override string Func_Name
		{
			get
			{
				return "ReadFlash";
			}
		}
		
		/// <summary>
		/// System.Byte	InterfaceId	Device interface Id.
		/// </summary>
		
		public override byte Func_InterfaceId
		{
			get
			{
				return 19;
			}
		}
		
		public override Brimeto.Types.TU16 DefaultTimeOut
		{
			get
			{
				return (Brimeto.Types.TU16)(0);
			}
		}
		
		public override void ToBinaryStream(System.IO.BinaryWriter writer)
		{
			try
			{
				// The blob must come first because ParseBinaryStream unpacks the data before the
				// checksum; swapping the order on only one side would misread both fields.
				this._Data.ToBinaryStream(writer);
				this._Csum.ToBinaryStream(writer);
			}
			catch (System.Exception)
			{
				throw;
			}
		}
		
		public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
		{
			try
			{
				// How the blob's length is read is decided by Globals.UnPack and TBlob; this
				// method only fixes the field order and the Parsed status.
				Brimeto.Types.Globals.UnPack(reader, out this._Data);
				Brimeto.Types.Globals.UnPack(reader, out this._Csum);
				Parsed = Brimeto.Types.ParsedStatus.Complete;
			}
			catch (System.Exception)
			{
				Parsed = Brimeto.Types.ParsedStatus.Failed;
				throw;
			}
		}
	}
}
