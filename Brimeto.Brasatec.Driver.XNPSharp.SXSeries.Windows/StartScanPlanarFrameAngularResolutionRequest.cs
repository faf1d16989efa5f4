/*
 * Sends command 58, named StartScanPlanarFrameAngularResolution, with a scan resolution, a point
 * format and a TArray of two-axis vertices. Writing emits the resolution enum, then the
 * point-format enum, then the vertex array. Parsing reads the same three fields in the same order,
 * so the two methods have to change together. The defaults are the 1 mm at 100 m resolution, XYZ
 * float points and an empty vertex list.
 */
namespace DeviceMessages
{
	using Brimeto.Types;
	using Brimeto.Types.Devices;
	using System;
	using System.ComponentModel;
	using System.IO;

	[Request]
	internal class StartScanPlanarFrameAngularResolutionRequest : DeviceRequest<StartScanPlanarFrameAngularResolutionRequest>
	{
		private ScanResolution resolution;

		private PointFormat pointFormat;

		private TArray<DualAxisValue> vertices;

		public const byte CommandId = 58;

		public StartScanPlanarFrameAngularResolutionRequest()
		{
			this.resolution = ScanResolution.TP3D_VERTICAL_RESOLUTION_1MM_HORIZONTAL_RESOLUTION_1MM_RESOLUTION_AT_100M;
			this.pointFormat = PointFormat.TP3D_FORMAT_XYZ_FLOAT;
			this.vertices = new TArray<DualAxisValue>();
		}

		public StartScanPlanarFrameAngularResolutionRequest(ScanResolution resolution, PointFormat pointFormat, TArray<DualAxisValue> vertices)
		{
			this.resolution = resolution;
			this.pointFormat = pointFormat;
			this.vertices = vertices;
		}

		public ScanResolution Resolution
		{
			get
			{
				return this.resolution;
			}
			set
			{
				this.resolution = value;
			}
		}

		public PointFormat PointFormat
		{
			get
			{
				return this.pointFormat;
			}
			set
			{
				this.pointFormat = value;
			}
		}

		/// <summary>
		/// Uses TArray's explicit conversions in both directions; the setter replaces the stored
		/// TArray with one built from the given array.
		/// </summary>
		public DualAxisValue[] Vertices
		{
			get
			{
				return (DualAxisValue[])this.vertices;
			}
			set
			{
				this.vertices = (TArray<DualAxisValue>)value;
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
				return "StartScanPlanarFrameAngularResolution";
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
				return (TU16)5;
			}
		}

		public override void ToBinaryStream(BinaryWriter writer)
		{
			try
			{
				Brimeto.Types.Devices.CalrivoSerializeRoot.WriteEnum<ScanResolution>(this.resolution, writer);
				Brimeto.Types.Devices.CalrivoSerializeRoot.WriteEnum<PointFormat>(this.pointFormat, writer);
				this.vertices.ToBinaryStream(writer);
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
				// Reads mirror the write order: resolution, then point format, then the vertex
				// array, which is unpacked straight into the field.
				this.resolution = (ScanResolution)Brimeto.Types.Devices.CalrivoSerializeRoot.ReadEnum<ScanResolution>(reader);
				this.pointFormat = (PointFormat)Brimeto.Types.Devices.CalrivoSerializeRoot.ReadEnum<PointFormat>(reader);
				Globals.UnPack<TArray<DualAxisValue>>(reader, out this.vertices);
				base.Parsed = ParsedStatus.Complete;
			}
			catch (Exception)
			{
				// If any of the three reads fails, fields read before it already hold their new
				// values; Parsed is marked Failed and the exception is rethrown.
				base.Parsed = ParsedStatus.Failed;
				throw;
			}
		}
	}
}
