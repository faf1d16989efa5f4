namespace DeviceMessages
{
	/// <summary>
	/// Empty response to command 8 on interface 19, paired with StopFlashRequest.
	/// </summary>
	[Brimeto.Types.ResponseAttribute()]
	internal class StopFlashResponse : Brimeto.Types.Devices.DeviceResponse<StopFlashResponse>
	{
		
		/// <summary>
		/// Must match StopFlashRequest.StopFlashCommandId and the Func_Id literal.
		/// </summary>
		public const byte StopFlashCommandId = (byte)8;
		
		public StopFlashResponse()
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
		/// With no fields to read, Parsed is always set to Complete and count is ignored.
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
