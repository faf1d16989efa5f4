namespace DeviceMessages
{
	/// <summary>
	/// Request with no payload: ToBinaryStream writes nothing and parsing reads nothing.
	/// </summary>
	[Brimeto.Types.RequestAttribute()]
	internal class StopFlashRequest : Brimeto.Types.Devices.DeviceRequest<StopFlashRequest>
	{
		
		/// <summary>
		/// Shares the value 8 with StopFlashResponse and with the Func_Id literal below; keep all
		/// three in step.
		/// </summary>
		public const byte StopFlashCommandId = (byte)8;
		
		public StopFlashRequest()
		{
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
				return (byte)8;
			}
		}
		
		/// <summary>
		/// System.String	FuncName	Function name.
		/// </summary>
		
		public override string Func_Name
		{
			get
			{
				// The name carries an "Rw" suffix that the class name lacks; the string is
				// returned as it stands.
				return "StopFlashRw";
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
		}
		
		/// <summary>
		/// Nothing is read from the stream, so parsing always ends Complete and the catch cannot be
		/// reached.
		/// </summary>
		public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
		{
			try
			{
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
