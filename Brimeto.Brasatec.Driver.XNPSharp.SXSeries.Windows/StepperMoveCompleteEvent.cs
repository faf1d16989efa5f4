/*
 * Describes a device event reporting a completed stepper move. It carries a TU32 position and a
 * TBool result under function id 2 and the name StepperMoveComplete. It uses interface 22, the
 * same interface as FocusAbsCompleteEvent. ToBinaryStream writes the position, then the result.
 */
namespace DeviceMessages
{
	[Brimeto.Types.DeviceEventAttribute()]
	internal class StepperMoveCompleteEvent : Brimeto.Types.Devices.DeviceEventFromServer<StepperMoveCompleteEvent>
	{
		
		private Brimeto.Types.TU32 _Position;
		
		private Brimeto.Types.TBool _Result;
		
		/// <summary>
		/// Mirrors the value Func_Id returns; the two must stay equal.
		/// </summary>
		public const byte StepperMoveCompleteId = (byte)2;
		
		/// <summary>
		/// Default instances for both fields let a new event be written without first setting
		/// Position and Result.
		/// </summary>
		public StepperMoveCompleteEvent()
		{
			this._Position = new Brimeto.Types.TU32();
			this._Result = new Brimeto.Types.TBool();
		}
		
		public StepperMoveCompleteEvent(Brimeto.Types.TU32 position, Brimeto.Types.TBool result)
		{
			this._Position = position;
			this._Result = result;
		}
		
		public Brimeto.Types.TU32 Position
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
				return (byte)2;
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
				return "StepperMoveComplete";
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
				// Position is written before result, so a reader of this event must take the TU32
				// first and the TBool second.
				this._Position.ToBinaryStream(writer);
				this._Result.ToBinaryStream(writer);
			}
			catch (System.Exception)
			{
				throw;
			}
		}
	}
}
