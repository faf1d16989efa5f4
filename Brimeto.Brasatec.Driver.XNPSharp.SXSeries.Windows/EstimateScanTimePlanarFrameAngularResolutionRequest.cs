/*
 * Builds the request for command 59, which carries a scan resolution, a point format and a list of
 * two-axis vertices. The parameterless constructor sets the 1 mm at 100 m resolution, XYZ float
 * points and an empty vertex array. ToBinaryStream writes the two enums first and the vertex array
 * after them.
 */
namespace DeviceMessages
{
	using Brimeto.Types;
	using Brimeto.Types.Devices;
	using System.ComponentModel;

	/// <summary>
	/// Scan time estimate request. It holds the same fields and defaults as the planar frame scan
	/// start, but as command 59, and writes them in the same order.
	/// </summary>
	[Request]
	internal class EstimateScanTimePlanarFrameAngularResolutionRequest : DeviceRequest<EstimateScanTimePlanarFrameAngularResolutionRequest>
	{
		private ScanResolution resolution;

		private PointFormat pointFormat;

		private TArray<DualAxisValue> vertices;

		public const byte CommandId = 59;

		public EstimateScanTimePlanarFrameAngularResolutionRequest()
		{
			this.resolution = ScanResolution.TP3D_VERTICAL_RESOLUTION_1MM_HORIZONTAL_RESOLUTION_1MM_RESOLUTION_AT_100M;
			this.pointFormat = PointFormat.TP3D_FORMAT_XYZ_FLOAT;
			this.vertices = new TArray<DualAxisValue>();
		}

		/// <summary>
		/// Stores the vertex array as given, with no check for null or length.
		/// </summary>
		public EstimateScanTimePlanarFrameAngularResolutionRequest(ScanResolution resolution, PointFormat pointFormat, TArray<DualAxisValue> vertices)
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
		/// Converts between the stored TArray and a plain array in both directions through TArray's
		/// explicit casts, so callers work with DualAxisValue[] while serialization works on the
		/// TArray.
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
				return "EstimateScanTimePlanarFrameAngularResolution";
			}
		}

		public override byte Func_InterfaceId
		{
			get
			{
				return 14;
			}
		}

		/// <summary>
		/// Five, the same value returned by the start-scan request and by both responses for
		/// commands 58 and 59; every other message here returns zero.
		/// </summary>
		public override TU16 DefaultTimeOut
		{
			get
			{
				return (TU16)5;
			}
		}

		public override void ToBinaryStream(System.IO.BinaryWriter writer)
		{
			// Order is resolution, point format, then vertices; anything reading this payload has
			// to take the fields in that same order.
			CalrivoSerializeRoot.WriteEnum<ScanResolution>(this.resolution, writer);
			CalrivoSerializeRoot.WriteEnum<PointFormat>(this.pointFormat, writer);
			this.vertices.ToBinaryStream(writer);
		}
	}
}
