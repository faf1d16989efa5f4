using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
	[Request]
	[Obsolete()]
	internal class PolygonalFrameRequest : DeviceRequest<PolygonalFrameRequest>
	{
		public const byte MessageId = 48;

		/// <summary>
		/// The resolution starts at the enum's zero value and the vertices at a new TArray, until
		/// the constructor or the setters replace them.
		/// </summary>
		private PanoramaResolution3 _resolution = 0;
		private TArray<DualAxisValue> _vertices = new TArray<DualAxisValue>();

		public PolygonalFrameRequest()
		{
		}

		public PolygonalFrameRequest(PanoramaResolution3 resolution, TArray<DualAxisValue> vertices)
		{
			this._resolution = resolution;
			this._vertices = vertices;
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

		/// <summary>
		/// Exposes the vertices as a plain array by converting through explicit casts in both the
		/// getter and the setter. The field keeps the TArray form, which serialization uses.
		/// </summary>
		public DualAxisValue[] Vertices
		{
			get
			{
				return (DualAxisValue[])this._vertices;
			}
			set
			{
				this._vertices = (TArray<DualAxisValue>)value;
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
				return "StartPanoramaPolygonalFrame";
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
				// The enum is written before the vertices, and parsing expects that order.
				CalrivoSerializeRoot.WriteEnum<PanoramaResolution3>(this._resolution, writer);
				this._vertices.ToBinaryStream(writer);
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
				this._resolution = (PanoramaResolution3)CalrivoSerializeRoot.ReadEnum<PanoramaResolution3>(reader);
				// The whole vertex array is unpacked right after the enum. count is not used to
				// bound it.
				Globals.UnPack<TArray<DualAxisValue>>(reader, out this._vertices);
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
