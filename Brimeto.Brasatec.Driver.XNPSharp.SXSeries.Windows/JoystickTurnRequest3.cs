using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
	[Request]
	internal class JoystickTurnRequest3 : DeviceRequest<JoystickTurnRequest3>
	{
		public const byte MessageId = 45;

		/// <summary>
		/// Both speeds default to a new TD64, so a request made with the parameterless constructor
		/// still has values to write.
		/// </summary>
		private TD64 _hSpeed = new TD64();
		private TD64 _vSpeed = new TD64();

		public JoystickTurnRequest3()
		{
		}

		public JoystickTurnRequest3(TD64 hSpeed, TD64 vSpeed)
		{
			this._hSpeed = hSpeed;
			this._vSpeed = vSpeed;
		}

		public TD64 HorizontalSpeed
		{
			get
			{
				return this._hSpeed;
			}
			set
			{
				this._hSpeed = value;
			}
		}

		public TD64 VerticalSpeed
		{
			get
			{
				return this._vSpeed;
			}
			set
			{
				this._vSpeed = value;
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
				return "JoystickTurnRadPerSec";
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

		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				// The horizontal speed goes first, and this order must match ParseBinaryStream.
				this._hSpeed.ToBinaryStream(writer);
				this._vSpeed.ToBinaryStream(writer);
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
				// Reading mirrors the write order. count is not checked against the two values
				// read.
				Globals.UnPack<TD64>(reader, out this._hSpeed);
				Globals.UnPack<TD64>(reader, out this._vSpeed);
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
