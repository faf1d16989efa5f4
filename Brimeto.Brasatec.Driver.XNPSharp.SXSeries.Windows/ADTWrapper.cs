/*
 * Defines three device value types and one client event, each of which carries a fixed set of
 * typed fields and is identified by a numeric id that the base types expose through Type_Id or
 * Func_Id. Each type keeps its fields private, exposes them through plain get/set properties, and
 * compares instances field by field through Equals and the == and != operators. ParseBinaryStream
 * unpacks fields from a BinaryReader in declaration order and records the outcome in Parsed; where
 * ToBinaryStream is overridden, it writes the fields in that same order. CameraZoomSettings nests
 * an array of ZoomLevelProperties, so its equality and serialization pass through that array.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
/// <summary>
/// Value type 6936 holding two signed offsets and a variable-length list of coefficients; on the
/// wire they appear as xOffset, yOffset, then the coefficient array.
/// </summary>
[global::Brimeto.Types.DataAttribute]
	internal class LensDistortion2 : global::Brimeto.Types.Devices.DeviceValueType
	{
        private TS32 xOffset;

        private TS32 yOffset;

        private TArray<TD64> coefficients;

        public const ushort ValueTypeId = 6936;


        /// <summary>
        /// Starts both offsets at zero and gives the coefficient list an empty array to start from.
        /// </summary>
        public LensDistortion2()
        {
            xOffset = new TS32(0);
            yOffset = new TS32(0);
            coefficients = new TArray<TD64>();
        }

        /// <summary>
        /// Stores the given objects as they are; no copy of the coefficient array is made here.
        /// </summary>
        public  LensDistortion2( TS32 xOffset, TS32 yOffset, TArray<TD64> coefficients)
        {
			this.xOffset = xOffset;
			
			this.yOffset = yOffset;
			
			this.coefficients = coefficients;
			
		}

	

		
		public TS32 XOffset {
			get {return xOffset;}
			set {xOffset = value;}
		}
		
		
		public TS32 YOffset {
			get {return yOffset;}
			set {yOffset = value;}
		}
		
		
		/// <summary>
		/// Converts between the stored TArray field and a plain array through TArray's cast
		/// operators in both directions, so the getter returns the result of that conversion, not
		/// the field.
		/// </summary>
		public TD64[] Coefficients {
			get {return (TD64[])coefficients;}
			set {coefficients = (TArray<TD64>)value;}
		}
		
		

        public override ushort Type_Id
        {
            get { return ValueTypeId; }
        }
        /// <summary>
        /// Every instance hashes to 0, so equal instances always share a hash code even though the
        /// setters let fields change.
        /// </summary>
        public override int GetHashCode()
        {
            return 0;
        }
        public override bool Equals(object obj)
        {
            if (obj == null) return false;
            // Only an object of exactly this runtime type is compared field by field; any other
            // type, including a subclass, falls back to the base class comparison.
            if (obj.GetType() != typeof(LensDistortion2)) return base.Equals(obj);

            LensDistortion2 k = (LensDistortion2)obj;

            // Fields are checked in declaration order, and the first mismatch returns false; the
            // coefficient check relies on TArray's own Equals.
            if (!xOffset.Equals(k.xOffset)) return false;
			if (!yOffset.Equals(k.yOffset)) return false;
			if (!coefficients.Equals(k.coefficients)) return false;
			
            return true;
        }

        public static bool operator == (LensDistortion2 a, LensDistortion2 b)
        {
            // The reference check handles two nulls and the same instance; the (object) casts
            // below test for null without recursing into this operator.
            if (System.Object.ReferenceEquals(a, b))
            {
                return true;
            }

            if (((object)a == null) || ((object)b == null))
            {
                return false;
            }

            return a.Equals(b);
        }

        public static bool operator != (LensDistortion2 a, LensDistortion2 b)
        {
            return !(a == b);
        }
        /// <param name="reader">The reader stream to parse from.</param>
        /// <param name="count">Number of bytes available.</param>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
			// Fields are read in the order they sit in the stream, so reordering these calls would
			// shift every later field; Parsed becomes Complete only after the last field is read.
			try
			{
				Globals.UnPack( reader, out xOffset );
				Globals.UnPack( reader, out yOffset );
				Globals.UnPack( reader, out coefficients );
				Parsed = ParsedStatus.Complete;
				
			}
			catch ( Exception  )
			{
				// A read failure marks the instance Failed and rethrows; fields unpacked before
				// the failing call keep their newly read values.
				Parsed = ParsedStatus.Failed;
				throw;
			}
        }
	}
/// <summary>
/// Value type 6937 holding a zoom level, a width and height, a scaled flag, a sensor, horizontal
/// and vertical field of view, and a Quadrant named bundle mode, read in that order.
/// </summary>
[global::Brimeto.Types.DataAttribute]
	internal class ZoomLevelProperties : global::Brimeto.Types.Devices.DeviceValueType
	{
        private TU8 zoomLevel4;

        private TU32 widthPixels5;

        private TU32 heightPixels6;

        private TBool scaled7;

        private Sensor sensorId8;

        private TD64 horizontalFov9;

        private TD64 verticalFov10;

        private Quadrant bundleMode11;

        public const ushort ValueTypeId = 6937;


        /// <summary>
        /// Defaults the size to 3296 by 2472, the sensor to Sensor.None and the bundle mode to
        /// Quadrant1; the other fields use their types' parameterless constructors.
        /// </summary>
        public ZoomLevelProperties()
        {
            zoomLevel4 = new TU8();
		    widthPixels5 = new TU32(3296);
		    heightPixels6 = new TU32(2472);
			horizontalFov9 = new TD64();
			verticalFov10 = new TD64();
		    scaled7 = new TBool();
			sensorId8 = Sensor.None;
			bundleMode11 = Quadrant.Quadrant1;
        }

        public  ZoomLevelProperties( TU8 zoomLevel, TU32 widthPixels, TU32 heightPixels, TBool scaled, Sensor sensorId, TD64 horizontalFov, TD64 verticalFov, Quadrant bundleMode)
        {
			zoomLevel4 = zoomLevel;
			
			widthPixels5 = widthPixels;
			
			heightPixels6 = heightPixels;
			
			scaled7 = scaled;
			
			sensorId8 = sensorId;
			
			horizontalFov9 = horizontalFov;
			
			verticalFov10 = verticalFov;
			
			bundleMode11 = bundleMode;
			
		}
		
		public TU8 ZoomLevel {
			get {return zoomLevel4;}
			set {zoomLevel4 = value;}
		}
		
		
		public TU32 WidthPixels {
			get {return widthPixels5;}
			set {widthPixels5 = value;}
		}
		
		
		public TU32 HeightPixels {
			get {return heightPixels6;}
			set {heightPixels6 = value;}
		}
		
		
		public TBool Scaled {
			get {return scaled7;}
			set {scaled7 = value;}
		}
		
		
		public Sensor SensorId {
			get {return sensorId8;}
			set {sensorId8 = value;}
		}
		
		
		public TD64 HorizontalFov {
			get {return horizontalFov9;}
			set {horizontalFov9 = value;}
		}
		
		
		public TD64 VerticalFov {
			get {return verticalFov10;}
			set {verticalFov10 = value;}
		}
		
		
		public Quadrant BundleMode {
			get {return bundleMode11;}
			set {bundleMode11 = value;}
		}
		
		

        public override ushort Type_Id
        {
            get { return ValueTypeId; }
        }
        public override int GetHashCode()
        {
            return 0;
        }
        public override bool Equals(object obj)
        {
            if (obj == null) return false;
            if (obj.GetType() != typeof(ZoomLevelProperties)) return base.Equals(obj);

            ZoomLevelProperties k = (ZoomLevelProperties)obj;

            if (!zoomLevel4.Equals(k.zoomLevel4)) return false;
			if (!widthPixels5.Equals(k.widthPixels5)) return false;
			if (!heightPixels6.Equals(k.heightPixels6)) return false;
			if (!scaled7.Equals(k.scaled7)) return false;
			if (!sensorId8.Equals(k.sensorId8)) return false;
			if (!horizontalFov9.Equals(k.horizontalFov9)) return false;
			if (!verticalFov10.Equals(k.verticalFov10)) return false;
			if (!bundleMode11.Equals(k.bundleMode11)) return false;
			
            return true;
        }

        public static bool operator == (ZoomLevelProperties a, ZoomLevelProperties b)
        {
            if (System.Object.ReferenceEquals(a, b))
            {
                return true;
            }

            if (((object)a == null) || ((object)b == null))
            {
                return false;
            }

            return a.Equals(b);
        }

        public static bool operator != (ZoomLevelProperties a, ZoomLevelProperties b)
        {
            return !(a == b);
        }
        /// <param name="reader">The reader stream to parse from.</param>
        /// <param name="count">Number of bytes available.</param>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
			try
			{
				Globals.UnPack( reader, out zoomLevel4 );
				Globals.UnPack( reader, out widthPixels5 );
				Globals.UnPack( reader, out heightPixels6 );
				Globals.UnPack( reader, out scaled7 );
				// The enum fields are read through ReadEnum rather than UnPack, each at its stored
				// position, so the sensor follows the scaled flag and the Quadrant comes last.
				sensorId8 = (Sensor)CalrivoSerializeRoot.ReadEnum<Sensor>( reader);
				Globals.UnPack( reader, out horizontalFov9 );
				Globals.UnPack( reader, out verticalFov10 );
				bundleMode11 = (Quadrant)CalrivoSerializeRoot.ReadEnum<Quadrant>( reader);
				Parsed = ParsedStatus.Complete;
				
			}
			catch ( Exception  )
			{
				Parsed = ParsedStatus.Failed;
				throw;
			}
        }
	}
/// <summary>
/// Value type 6938 pairing one sensor with a list of ZoomLevelProperties entries.
/// </summary>
[global::Brimeto.Types.DataAttribute]
	internal class CameraZoomSettings : global::Brimeto.Types.Devices.DeviceValueType
	{
        private Sensor cameraId12;

        private TArray<ZoomLevelProperties> cameraZoomLevelProperties13;

        public const ushort ValueTypeId = 6938;


        public CameraZoomSettings()
        {
			cameraId12 = Sensor.None;
			cameraZoomLevelProperties13 = new TArray<ZoomLevelProperties>();
        }

        public  CameraZoomSettings( Sensor cameraId, TArray<ZoomLevelProperties> cameraZoomLevelProperties)
        {
			cameraId12 = cameraId;
			
			cameraZoomLevelProperties13 = cameraZoomLevelProperties;
			
		}
		
		public Sensor CameraId {
			get {return cameraId12;}
			set {cameraId12 = value;}
		}
		
		
		/// <summary>
		/// Uses the same cast-based conversion as LensDistortion2.Coefficients, here between the
		/// TArray field and a ZoomLevelProperties array.
		/// </summary>
		public ZoomLevelProperties[] ZoomProperties {
			get {return (ZoomLevelProperties[])cameraZoomLevelProperties13;}
			set {cameraZoomLevelProperties13 = (TArray<ZoomLevelProperties>)value;}
		}
		
		

        public override ushort Type_Id
        {
            get { return ValueTypeId; }
        }
        public override int GetHashCode()
        {
            return 0;
        }
        public override bool Equals(object obj)
        {
            if (obj == null) return false;
            if (obj.GetType() != typeof(CameraZoomSettings)) return base.Equals(obj);

            CameraZoomSettings k = (CameraZoomSettings)obj;

            if (!cameraId12.Equals(k.cameraId12)) return false;
			// The array comparison is delegated to TArray.Equals, which decides how the nested
			// ZoomLevelProperties entries are compared.
			if (!cameraZoomLevelProperties13.Equals(k.cameraZoomLevelProperties13)) return false;
			
            return true;
        }

        public static bool operator == (CameraZoomSettings a, CameraZoomSettings b)
        {
            if (System.Object.ReferenceEquals(a, b))
            {
                return true;
            }

            if (((object)a == null) || ((object)b == null))
            {
                return false;
            }

            return a.Equals(b);
        }

        public static bool operator != (CameraZoomSettings a, CameraZoomSettings b)
        {
            return !(a == b);
        }
        /// <summary>
        /// Writes the sensor through WriteEnum, then lets the array write itself along with its
        /// element layout; the catch only rethrows, so errors reach the caller unchanged.
        /// </summary>
        public override void ToBinaryStream( BinaryWriter writer)
        {
        	try
        	{
				CalrivoSerializeRoot.WriteEnum<Sensor>(cameraId12, writer);
				cameraZoomLevelProperties13.ToBinaryStream(writer);
			}
			catch ( Exception  )
			{
				throw;
			}
        }

	}
/// <summary>
/// Obsolete client event sent as function 2 on interface 27 under the name IssueVideoFrame,
/// carrying a TU8 quality, a Toggle compression value and a sensor.
/// </summary>
[Obsolete]
[global::Brimeto.Types.ClientEventAttribute]
	internal class VideoFrameRequest : global::Brimeto.Types.Devices.DeviceEventFromClient<VideoFrameRequest>
	{
        private TU8 quality14;

        private Toggle compressionType15;

        private Sensor cameraId16;

        public const byte RequestId = 2;


        /// <summary>
        /// Defaults compression to Toggle.Disabled and the sensor to Sensor.None.
        /// </summary>
        public VideoFrameRequest()
        {
            quality14 = new TU8();
			compressionType15 = Toggle.Disabled;
			cameraId16 = Sensor.None;
        }

        public  VideoFrameRequest( TU8 quality, Toggle compressionType, Sensor cameraId)
        {
			quality14 = quality;
			
			compressionType15 = compressionType;
			
			cameraId16 = cameraId;
			
		}
		
		public TU8 Quality {
			get {return quality14;}
			set {quality14 = value;}
		}
		
		
		public Toggle CompressionType {
			get {return compressionType15;}
			set {compressionType15 = value;}
		}
		
		
		public Sensor CameraId {
			get {return cameraId16;}
			set {cameraId16 = value;}
		}
		
		
		public override byte Func_Id
        {
            get { return RequestId; }
        }

		/// <summary>
		/// IsInternal is fixed at false, and the DefaultValue attribute states the same value.
		/// </summary>
		[DefaultValueAttribute(false)]
		public override bool IsInternal
		{
			get{return false;}
		}		
        public override string Func_Name
        {
            get { return "IssueVideoFrame"; }
        }
        public override byte Func_InterfaceId
        {
            get { return 27; }
        }
        /// <summary>
        /// The write order of quality, compression, then sensor must match the read order in
        /// ParseBinaryStream below for the event to round-trip.
        /// </summary>
        public override void ToBinaryStream( BinaryWriter writer)
        {
			try
			{
				quality14.ToBinaryStream(writer);
				CalrivoSerializeRoot.WriteEnum<Toggle>(compressionType15, writer);
				CalrivoSerializeRoot.WriteEnum<Sensor>(cameraId16, writer);
			}
			catch ( Exception  )
			{
				throw;
			}
        }

        /// <summary>
        /// Mirrors ToBinaryStream field for field; a failure sets Parsed to Failed and propagates,
        /// as in the value types above.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
			try
			{
				Globals.UnPack( reader, out quality14 );
				compressionType15 = (Toggle)CalrivoSerializeRoot.ReadEnum<Toggle>( reader);
				cameraId16 = (Sensor)CalrivoSerializeRoot.ReadEnum<Sensor>( reader);
				Parsed = ParsedStatus.Complete;
				
			}
			catch ( Exception  )
			{
				Parsed = ParsedStatus.Failed;
				throw;
			}
        }
	}
}
