/*
 * Sends command 51 with two TD64 values, width and height. ToBinaryStream writes width then
 * height, and ParseBinaryStream reads them back in that order before marking the message complete,
 * so the two orders must stay the same. The response for 51 has no payload.
 */
namespace DeviceMessages
{
	using Brimeto.Types;
	using Brimeto.Types.Devices;
	using System;
	using System.ComponentModel;
	using System.IO;

	[Request]
	internal class StartSearchRelativeRequest : DeviceRequest<StartSearchRelativeRequest>
	{
		private TD64 width;

		private TD64 height;

		public const byte CommandId = 51;

		public StartSearchRelativeRequest()
		{
			this.width = new TD64();
			this.height = new TD64();
		}

		/// <summary>
		/// Takes the values as given; nothing checks their range or sign.
		/// </summary>
		public StartSearchRelativeRequest(TD64 width, TD64 height)
		{
			this.width = width;
			this.height = height;
		}

		public TD64 Width
		{
			get
			{
				return this.width;
			}
			set
			{
				this.width = value;
			}
		}

		public TD64 Height
		{
			get
			{
				return this.height;
			}
			set
			{
				this.height = value;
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
				return CommandId;
			}
		}

		public override string Func_Name
		{
			get
			{
				return "StartSearchRelative";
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
				return (TU16)0;
			}
		}

		/// <summary>
		/// Each value is written through its DeviceValueType serializer.
		/// </summary>
		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				((DeviceValueType)this.width).ToBinaryStream(writer);
				((DeviceValueType)this.height).ToBinaryStream(writer);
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
				// Width is read first, so if the height read throws, width already holds the new
				// value while Parsed becomes Failed.
				Globals.UnPack<TD64>(reader, out this.width);
				Globals.UnPack<TD64>(reader, out this.height);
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
