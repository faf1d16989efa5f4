/*
 * Models a device event from the server, function id 112 on interface 1, that reports a single
 * DevicePowerState value. ToBinaryStream writes the value with CalrivoSerializeRoot.WriteEnum and
 * ParseBinaryStream reads it back with ReadEnum, so both ends must agree on how the enum is
 * encoded.
 */
using Brimeto.Types.Devices;
using System;
using System.IO;
using Brimeto.Types;
using System.Xml.Serialization;
using System.ComponentModel;
#pragma warning disable 179

namespace Brimeto.Core.XnpInternal
{
	[DeviceEvent]
	internal class PowerStateReached_Event : DeviceEventFromServer<PowerStateReached_Event>
	{
		public const Byte Id = 112;

		private DevicePowerState _devicePowerState;

		/// <summary>
		/// A newly constructed event reports None until a parsed or assigned value replaces it.
		/// </summary>
		public PowerStateReached_Event()
		{
			this._devicePowerState = DevicePowerState.None;
		}

		public PowerStateReached_Event(DevicePowerState devicePowerState)
		{
			this._devicePowerState = devicePowerState;
		}

		public DevicePowerState DevicePowerState
		{
			get
			{
				return this._devicePowerState;
			}
			set
			{
				this._devicePowerState = value;
			}
		}

		public override Byte Func_Id
		{
			get { return 112; }
		}

		[DefaultValue(false)]
		public override Boolean IsInternal
		{
			get { return false; }
		}

		public override String Func_Name
		{
			get { return "PowerStateReached"; }
		}

		public override Byte Func_InterfaceId
		{
			get { return 1; }
		}

		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				checked
				{
					CalrivoSerializeRoot.WriteEnum<DevicePowerState>(this._devicePowerState, writer);
				}
			}
			catch (Exception ex)
			{
				throw;
			}
		}

		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
				checked
				{
					// The ReadEnum result is cast back to DevicePowerState, and if the read
					// throws, Parsed becomes Failed and the exception is rethrown.
					this._devicePowerState = (DevicePowerState)CalrivoSerializeRoot.ReadEnum<DevicePowerState>(reader);
					this.Parsed = ParsedStatus.Complete;
				}
			}
			catch (Exception ex)
			{
				this.Parsed = ParsedStatus.Failed;
				throw;
			}
		}
	}
}
