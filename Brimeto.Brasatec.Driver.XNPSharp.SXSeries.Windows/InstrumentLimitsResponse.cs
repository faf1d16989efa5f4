using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
	[Response]
	internal class InstrumentLimitsResponse : DeviceResponse<InstrumentLimitsResponse>
	{
		public const byte MessageId = 46;

		/// <summary>
		/// Each limit starts as a new TD64, so an unparsed response still holds a value in every
		/// field. ParseBinaryStream replaces these through its out arguments.
		/// </summary>
		private TD64 _f1PositionLimit = new TD64();
		private TD64 _f2PositionLimit = new TD64();
		private TD64 _f1ScanLimit = new TD64();
		private TD64 _f2ScanLimit = new TD64();
		private TD64 _joystickHaSpeedLimit = new TD64();
		private TD64 _joystickVaSpeedLimit = new TD64();

		public InstrumentLimitsResponse()
		{
		}

		/// <summary>
		/// Builds a response from given values without parsing. The arguments are stored as passed,
		/// with no range checks.
		/// </summary>
		public InstrumentLimitsResponse(TD64 f1PositionLimit, TD64 f2PositionLimit, TD64 f1ScanLimit, TD64 f2ScanLimit, TD64 joystickHaSpeedLimit, TD64 joystickVaSpeedLimit)
		{
			this._f1PositionLimit = f1PositionLimit;
			this._f2PositionLimit = f2PositionLimit;
			this._f1ScanLimit = f1ScanLimit;
			this._f2ScanLimit = f2ScanLimit;
			this._joystickHaSpeedLimit = joystickHaSpeedLimit;
			this._joystickVaSpeedLimit = joystickVaSpeedLimit;
		}

		public TD64 F1PositionLimit
		{
			get
			{
				return this._f1PositionLimit;
			}
			set
			{
				this._f1PositionLimit = value;
			}
		}

		public TD64 F2PositionLimit
		{
			get
			{
				return this._f2PositionLimit;
			}
			set
			{
				this._f2PositionLimit = value;
			}
		}

		public TD64 F1ScanLimit
		{
			get
			{
				return this._f1ScanLimit;
			}
			set
			{
				this._f1ScanLimit = value;
			}
		}

		public TD64 F2ScanLimit
		{
			get
			{
				return this._f2ScanLimit;
			}
			set
			{
				this._f2ScanLimit = value;
			}
		}

		public TD64 JoystickHaSpeedLimit
		{
			get
			{
				return this._joystickHaSpeedLimit;
			}
			set
			{
				this._joystickHaSpeedLimit = value;
			}
		}

		public TD64 JoystickVaSpeedLimit
		{
			get
			{
				return this._joystickVaSpeedLimit;
			}
			set
			{
				this._joystickVaSpeedLimit = value;
			}
		}

		[DefaultValue(false)]
		public override bool IsInternal
		{
			get
			{
				return false;
			}
		}

		public override byte Func_Id
		{
			get
			{
				return MessageId;
			}
		}

		public override string Func_Name
		{
			get
			{
				return "GetInstrumentLimitsV2";
			}
		}

		public override byte Func_InterfaceId
		{
			get
			{
				return 14;
			}
		}

		public override TU16 DefaultTimeOut
		{
			get
			{
				return 0;
			}
		}

		/// <summary>
		/// Reads the six values back to back: F1 position, F2 position, F1 scan, F2 scan, joystick
		/// Ha speed, then joystick Va speed. The byte layout follows this order, so reordering
		/// these calls would assign bytes to the wrong limits. count is not used.
		/// </summary>
		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
				Globals.UnPack<TD64>(reader, out this._f1PositionLimit);
				Globals.UnPack<TD64>(reader, out this._f2PositionLimit);
				Globals.UnPack<TD64>(reader, out this._f1ScanLimit);
				Globals.UnPack<TD64>(reader, out this._f2ScanLimit);
				Globals.UnPack<TD64>(reader, out this._joystickHaSpeedLimit);
				Globals.UnPack<TD64>(reader, out this._joystickVaSpeedLimit);
				// Is reached only after all six reads succeed. If a read throws, the fields
				// already read keep their new values and the rest keep their old ones, and the
				// status becomes Failed before the exception propagates.
				base.Parsed = ParsedStatus.Complete;
			}
			catch (Exception)
			{
				base.Parsed = ParsedStatus.Failed;
				throw;
			}
		}
	}
}
