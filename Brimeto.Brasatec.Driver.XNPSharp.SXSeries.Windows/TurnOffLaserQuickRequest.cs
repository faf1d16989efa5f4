/*
 * Asks the device to turn off the laser quickly and is paired with TurnOffLaserQuickResponse by
 * function id 9. Its one field is a TStringA reason text. ToBinaryStream writes it through its
 * DeviceValueType base, and ParseBinaryStream reads it back with Globals.UnPack.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
	[Request]
	internal class TurnOffLaserQuickRequest : DeviceRequest<TurnOffLaserQuickRequest>
	{
		private TStringA debugReason;

		public const byte FunctionCode = 9;

		public TStringA DebugReason
		{
			get
			{
				return this.debugReason;
			}
			set
			{
				this.debugReason = value;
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
				return FunctionCode;
			}
		}

		public override string Func_Name
		{
			get
			{
				return "TurnOffLaserQuick";
			}
		}

		public override byte Func_InterfaceId
		{
			get
			{
				return 11;
			}
		}

		public override TU16 DefaultTimeOut
		{
			get
			{
				return 0;
			}
		}

		public TurnOffLaserQuickRequest()
		{
			// Starts with a new TStringA rather than null, so a request without an assigned reason
			// can still be serialized.
			this.debugReason = new TStringA();
		}

		public TurnOffLaserQuickRequest(TStringA debugReason)
		{
			this.debugReason = debugReason;
		}

		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				((DeviceValueType)this.debugReason).ToBinaryStream(writer);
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
				Globals.UnPack<TStringA>(reader, out this.debugReason);
				// Complete is set only after the reason text is unpacked. Failures set Failed and
				// are rethrown unchanged.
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
