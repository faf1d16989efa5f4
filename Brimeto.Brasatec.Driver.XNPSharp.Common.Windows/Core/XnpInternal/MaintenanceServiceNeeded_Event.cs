/*
 * Represents a device event from the server with function id 1 on interface 1 that carries no
 * data. Nothing is written when it is serialized, and parsing only records that the parse is
 * complete.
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
	internal class MaintenanceServiceNeeded_Event : DeviceEventFromServer<MaintenanceServiceNeeded_Event>
	{
		public const Byte Id = 1;

		public override Byte Func_Id
		{
			get { return 1; }
		}

		[DefaultValue(false)]
		public override Boolean IsInternal
		{
			get { return false; }
		}

		public override String Func_Name
		{
			get { return "MaintenanceServiceNeeded"; }
		}

		public override Byte Func_InterfaceId
		{
			get { return 1; }
		}

		public override void ToBinaryStream(BinaryWriter writer)
		{
		}

		/// <summary>
		/// Neither the reader nor count is used, because the event's arrival is its whole content,
		/// so Parsed is simply set to Complete.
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
