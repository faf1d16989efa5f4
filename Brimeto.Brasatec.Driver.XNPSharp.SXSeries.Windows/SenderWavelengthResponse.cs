/*
 * Carries the reply to SenderWavelengthRequest (function id 8) as two TD64 values: the wavelength
 * and the group refraction index. ToBinaryStream writes them in that order and ParseBinaryStream
 * reads them in the same order. If a field is added or reordered, both methods must change
 * together.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
	[Response]
	internal class SenderWavelengthResponse : DeviceResponse<SenderWavelengthResponse>
	{
		private TD64 waveLength;

		private TD64 groupRefractionIndex;

		public const byte FunctionCode = 8;

		public TD64 WaveLength
		{
			get
			{
				return this.waveLength;
			}
			set
			{
				this.waveLength = value;
			}
		}

		public TD64 GroupRefractionIndex
		{
			get
			{
				return this.groupRefractionIndex;
			}
			set
			{
				this.groupRefractionIndex = value;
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
				return "SenderWavelength";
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

		public SenderWavelengthResponse()
		{
			// Both fields start as new TD64 instances, so serialization has values to write before
			// any are assigned.
			this.waveLength = new TD64();
			this.groupRefractionIndex = new TD64();
		}

		public SenderWavelengthResponse(TD64 waveLength, TD64 groupRefractionIndex)
		{
			this.waveLength = waveLength;
			this.groupRefractionIndex = groupRefractionIndex;
		}

		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				((DeviceValueType)this.waveLength).ToBinaryStream(writer);
				((DeviceValueType)this.groupRefractionIndex).ToBinaryStream(writer);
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
				// The wavelength is unpacked first because ToBinaryStream writes it first.
				// Swapping these two calls would exchange the two values.
				Globals.UnPack<TD64>(reader, out this.waveLength);
				Globals.UnPack<TD64>(reader, out this.groupRefractionIndex);
				// Complete is set only after both values are read. If the second unpack fails,
				// Parsed becomes Failed, but the wavelength field may already hold the new value.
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
