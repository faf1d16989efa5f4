namespace DeviceMessages
{
	/// <summary>
	/// Asks for the revision of one memory area, sent as a single enum value.
	/// </summary>
	[Brimeto.Types.RequestAttribute()]
	internal class GetRevisionRequest : Brimeto.Types.Devices.DeviceRequest<GetRevisionRequest>
	{
		
		private FlashArea _FlashArea;
		
		public const byte GetRevisionCommandId = (byte)9;
		
		/// <summary>
		/// FlashArea.Unknown is only a placeholder until a real area is set, by the property or by
		/// parsing.
		/// </summary>
		public GetRevisionRequest()
		{
			this._FlashArea = FlashArea.Unknown;
		}
		
		public GetRevisionRequest(FlashArea flashArea)
		{
			this._FlashArea = flashArea;
		}
		
		public FlashArea FlashArea
		{
			get
			{
				return this._FlashArea;
			}
			set
			{
				this._FlashArea = value;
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
				// The enum is written with CalrivoSerializeRoot.WriteEnum, so ReadEnum in
				// ParseBinaryStream must use the same generic type to stay symmetric.
				Brimeto.Types.Devices.CalrivoSerializeRoot.WriteEnum<FlashArea>(_FlashArea, writer);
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
				// A read failure marks the request Corrupt and rethrows; a successful read
				// overwrites any area set earlier.
				this._FlashArea = (FlashArea)Brimeto.Types.Devices.CalrivoSerializeRoot.ReadEnum<FlashArea>(reader);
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
