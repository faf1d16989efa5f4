/*
 * Carries the device's reply to GetRevision as one TU32 revision value, sharing function id 9, the
 * name GetRevision and interface 19 with GetRevisionRequest. ToBinaryStream writes the revision,
 * and ParseBinaryStream reads it back and sets Parsed to Complete or Failed.
 */
namespace DeviceMessages
{
	[Brimeto.Types.ResponseAttribute()]
	internal class GetRevisionResponse : Brimeto.Types.Devices.DeviceResponse<GetRevisionResponse>
	{
		
		private Brimeto.Types.TU32 _Revision;
		
		/// <summary>
		/// Matches both Func_Id below and GetRevisionRequest.GetRevisionCommandId; change all three
		/// together.
		/// </summary>
		public const byte GetRevisionCommandId = (byte)9;
		
		public GetRevisionResponse()
		{
			this._Revision = new Brimeto.Types.TU32();
		}
		
		public GetRevisionResponse(Brimeto.Types.TU32 revision)
		{
			this._Revision = revision;
		}
		
		public Brimeto.Types.TU32 Revision
		{
			get
			{
				return this._Revision;
			}
			set
			{
				this._Revision = value;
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
				return (byte)9;
			}
		}
		
		/// <summary>
		/// System.String	FuncName	Function name.
		/// </summary>
		
		public override string Func_Name
		{
			get
			{
				return "GetRevision";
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
				this._Revision.ToBinaryStream(writer);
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
				// A failed read sets Parsed to Failed before rethrowing, so the status can be
				// inspected even though the exception still reaches the caller.
				Brimeto.Types.Globals.UnPack(reader, out this._Revision);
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
