/*
 * Holds the reply to GetMeasureModeRequest, matched by function id 3 and interface id 11. The
 * single mode value can be set through the constructor or the Mode property before the reply is
 * sent. When a reply arrives, ParseBinaryStream fills it in.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
	/// <summary>
	/// Carries the measure mode as a MeasureMode2 enum. It is written and read through
	/// CalrivoSerializeRoot, so both directions must use the same enum encoding.
	/// </summary>
	[Response]
	internal class GetMeasureModeResponse : DeviceResponse<GetMeasureModeResponse>
	{
		private MeasureMode2 mode;

		public const byte FunctionCode = 3;

		public MeasureMode2 Mode
		{
			get
			{
				return this.mode;
			}
			set
			{
				this.mode = value;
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
				return "GetMeasureMode";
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

		public GetMeasureModeResponse()
		{
			// A default-built response starts at the MeasureMode2.a member, so an unparsed object
			// still holds a defined mode.
			this.mode = MeasureMode2.a;
		}

		public GetMeasureModeResponse(MeasureMode2 mode)
		{
			this.mode = mode;
		}

		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				CalrivoSerializeRoot.WriteEnum<MeasureMode2>(this.mode, writer);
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
				// The value read is stored before Parsed becomes Complete. If the read throws,
				// mode keeps its earlier value and Parsed is set to Failed.
				this.mode = (MeasureMode2)CalrivoSerializeRoot.ReadEnum<MeasureMode2>(reader);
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
