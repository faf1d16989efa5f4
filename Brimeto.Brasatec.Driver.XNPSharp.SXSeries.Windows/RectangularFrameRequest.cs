using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
	[Request]
	[Obsolete()]
	internal class RectangularFrameRequest : DeviceRequest<RectangularFrameRequest>
	{
		public const byte MessageId = 47;

		/// <summary>
		/// The defaults are the enum's zero value and two new corners, so an instance made with the
		/// parameterless constructor can still be written.
		/// </summary>
		private PanoramaResolution3 _resolution = 0;
		private DualAxisValue _upperLeftCorner = new DualAxisValue();
		private DualAxisValue _lowerRightCorner = new DualAxisValue();

		public RectangularFrameRequest()
		{
		}

		/// <summary>
		/// The corners are stored as passed. Nothing checks that the upper-left corner actually
		/// lies above and to the left of the other.
		/// </summary>
		public RectangularFrameRequest(PanoramaResolution3 resolution, DualAxisValue upperLeftCorner, DualAxisValue lowerRightCorner)
		{
			this._resolution = resolution;
			this._upperLeftCorner = upperLeftCorner;
			this._lowerRightCorner = lowerRightCorner;
		}

		public PanoramaResolution3 Resolution
		{
			get
			{
				return this._resolution;
			}
			set
			{
				this._resolution = value;
			}
		}

		public DualAxisValue UpperLeftCorner
		{
			get
			{
				return this._upperLeftCorner;
			}
			set
			{
				this._upperLeftCorner = value;
			}
		}

		public DualAxisValue LowerRightCorner
		{
			get
			{
				return this._lowerRightCorner;
			}
			set
			{
				this._lowerRightCorner = value;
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
				return "StartPanoramaRectangularFrame";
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
		/// The enum is written first through CalrivoSerializeRoot, and the corner order must match
		/// ParseBinaryStream.
		/// </summary>
		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				CalrivoSerializeRoot.WriteEnum<PanoramaResolution3>(this._resolution, writer);
				this._upperLeftCorner.ToBinaryStream(writer);
				this._lowerRightCorner.ToBinaryStream(writer);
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
				// Reads the resolution through CalrivoSerializeRoot, mirroring WriteEnum, and
				// casts the result back to PanoramaResolution3.
				this._resolution = (PanoramaResolution3)CalrivoSerializeRoot.ReadEnum<PanoramaResolution3>(reader);
				Globals.UnPack<DualAxisValue>(reader, out this._upperLeftCorner);
				// The lower-right corner is read second, and swapping these two reads would
				// exchange the corners of the frame. count is not consulted.
				Globals.UnPack<DualAxisValue>(reader, out this._lowerRightCorner);
				base.Parsed = ParsedStatus.Complete;
			}
			catch (Exception)
			{
				base.Parsed = ParsedStatus.Failed;
				// The status becomes Failed when any of the three reads throws, and the exception
				// is rethrown to the caller.
				throw;
			}
		}
	}
}
