/*
 * Carries a device event reporting a finished focus move as a TD64 position and a TBool result.
 * The framework identifies it by function id 1, the name FocusAbsComplete and interface 22.
 * ToBinaryStream writes position then result, and ParseBinaryStream reads them back in that same
 * order, so both methods must change together if a field is added or moved.
 */
namespace DeviceMessages
{
	[Brimeto.Types.DeviceEventAttribute()]
	internal class FocusAbsCompleteEvent : Brimeto.Types.Devices.DeviceEventFromServer<FocusAbsCompleteEvent>
	{
		
		private Brimeto.Types.TD64 _Position;
		
		private Brimeto.Types.TBool _Result;
		
		/// <summary>
		/// Same value that Func_Id returns; keep the two equal when either changes.
		/// </summary>
		public const byte FocusAbsCompleteId = (byte)1;
		
		/// <summary>
		/// Both fields start as fresh default instances, so an event built without arguments can be
		/// written by ToBinaryStream straight away.
		/// </summary>
		public FocusAbsCompleteEvent()
		{
			this._Position = new Brimeto.Types.TD64();
			this._Result = new Brimeto.Types.TBool();
		}
		
		public FocusAbsCompleteEvent(Brimeto.Types.TD64 position, Brimeto.Types.TBool result)
		{
			this._Position = position;
			this._Result = result;
		}
		
		public Brimeto.Types.TD64 Position
		{
			get
			{
				return this._Position;
			}
			set
			{
				this._Position = value;
			}
		}
		
		public Brimeto.Types.TBool Result
		{
			get
			{
				return this._Result;
			}
			set
			{
				this._Result = value;
			}
		}
		
		/// <summary>
		/// System.Byte	FuncId	Function unique Id within same family Id.
		/// </summary>
		
		public override byte Func_Id
		{
			get
			{
				return (byte)1;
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
		/// System.String	FuncName	Function name.
		/// </summary>
		
		public override string Func_Name
		{
			get
			{
				return "FocusAbsComplete";
			}
		}
		
		/// <summary>
		/// System.Byte	InterfaceId	Device interface Id.
		/// </summary>
		
		public override byte Func_InterfaceId
		{
			get
			{
				return 22;
			}
		}
		
		public override void ToBinaryStream(System.IO.BinaryWriter writer)
		{
			try
			{
				this._Position.ToBinaryStream(writer);
				this._Result.ToBinaryStream(writer);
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
				// Reads in the order ToBinaryStream writes. Parsed becomes Complete only after
				// both fields are read. On any read error Parsed is set to Failed before the
				// exception is rethrown, and a field read before the failure keeps its new value.
				Brimeto.Types.Globals.UnPack(reader, out this._Position);
				Brimeto.Types.Globals.UnPack(reader, out this._Result);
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
