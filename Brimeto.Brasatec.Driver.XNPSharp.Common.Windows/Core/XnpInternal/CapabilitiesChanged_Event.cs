/*
 * Describes a device event sent from the server with function id 113 on interface 1 that carries
 * no data. Serializing writes nothing, and parsing reads nothing and just marks the instance as
 * completely parsed.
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
	internal class CapabilitiesChanged_Event : DeviceEventFromServer<CapabilitiesChanged_Event>
	{
		public const Byte Id = 113;

		public override Byte Func_Id
		{
			get { return 113; }
		}

		[DefaultValue(false)]
		public override Boolean IsInternal
		{
			get { return false; }
		}

		public override String Func_Name
		{
			get { return "CapabilitiesChanged"; }
		}

		public override Byte Func_InterfaceId
		{
			get { return 1; }
		}

		public override void ToBinaryStream(BinaryWriter writer)
		{
		}

		/// <summary>
		/// The reader and count are left unused because the event has no fields, so Parsed goes
		/// straight to Complete without touching the stream.
		/// </summary>
		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
				this.Parsed = ParsedStatus.Complete;
			}
			catch (Exception ex)
			{
				this.Parsed = ParsedStatus.Failed;
				throw;
			}
		}
	}
}
