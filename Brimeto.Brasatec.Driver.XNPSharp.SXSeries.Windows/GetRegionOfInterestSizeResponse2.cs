/*
 * Carries the reply with response code 3 on interface 53: a width and a height, each a TU16.
 * ToBinaryStream writes the width, then the height. The reported default timeout is 0, and the
 * name matches GetRegionOfInterestSizeRequest2, the request that uses the same code.
 */
using System;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
	[Response]
	internal class GetRegionOfInterestSizeResponse2 : DeviceResponse<GetRegionOfInterestSizeResponse2>
	{
		private TU16 width;

		private TU16 height;

		public const byte ResponseCode = 3;

		public TU16 Width
		{
			get
			{
				return width;
			}
			set
			{
				width = value;
			}
		}

		public TU16 Height
		{
			get
			{
				return height;
			}
			set
			{
				height = value;
			}
		}

		[System.ComponentModel.DefaultValue(false)]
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
				return ResponseCode;
			}
		}

		public override string Func_Name
		{
			get
			{
				return "GetRegionOfInterestSizeInternal";
			}
		}

		public override byte Func_InterfaceId
		{
			get
			{
				return 53;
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
		/// Starts with empty TU16 values, so a default reply can be serialized without setting
		/// either property first.
		/// </summary>
		public GetRegionOfInterestSizeResponse2()
		{
			width = new TU16();
			height = new TU16();
		}

		public GetRegionOfInterestSizeResponse2(TU16 width, TU16 height)
		{
			this.width = width;
			this.height = height;
		}

		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				// Width goes first and height second, so a reader must take them in that order; a
				// 640 by 480 region is written as 640, then 480.
				width.ToBinaryStream(writer);
				height.ToBinaryStream(writer);
			}
			catch (Exception)
			{
				throw;
			}
		}
	}
}
