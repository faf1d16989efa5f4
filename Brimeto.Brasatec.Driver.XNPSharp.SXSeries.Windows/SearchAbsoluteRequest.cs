using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
	[Request]
	internal class SearchAbsoluteRequest : DeviceRequest<SearchAbsoluteRequest>
	{
		public const byte MessageId = 50;

		/// <summary>
		/// Both points start as new DualAxisValue instances, so the request can be written before
		/// they are set.
		/// </summary>
		private DualAxisValue _topLeft = new DualAxisValue();
		private DualAxisValue _bottomRight = new DualAxisValue();

		public SearchAbsoluteRequest()
		{
		}

		/// <summary>
		/// Stores the points as given, with no check on their relative position.
		/// </summary>
		public SearchAbsoluteRequest(DualAxisValue topLeft, DualAxisValue bottomRight)
		{
			this._topLeft = topLeft;
			this._bottomRight = bottomRight;
		}

		public DualAxisValue TopLeft
		{
			get
			{
				return this._topLeft;
			}
			set
			{
				this._topLeft = value;
			}
		}

		public DualAxisValue BottomRight
		{
			get
			{
				return this._bottomRight;
			}
			set
			{
				this._bottomRight = value;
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
				return "StartSearchAbsolute";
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
				// The top-left point is written first, and the parse side depends on this order.
				this._topLeft.ToBinaryStream(writer);
				this._bottomRight.ToBinaryStream(writer);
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
				// Reads the points in the same order they were written. count is not checked.
				Globals.UnPack<DualAxisValue>(reader, out this._topLeft);
				Globals.UnPack<DualAxisValue>(reader, out this._bottomRight);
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
