/*
 * Holds one camera image setting as a wire value: horizontal and vertical pixel counts, a digital
 * zoom factor and the sensor it applies to, tagged with type code 6914 through Type_Id. Instances
 * are filled either by a constructor or by ParseBinaryStream, which reads the four fields in a
 * fixed order and records the outcome in the inherited Parsed flag. Equals compares all four
 * fields for exact CameraImageConfig instances, and the == and != operators route through it.
 */
using System;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
	[Data]
	[Obsolete]
	internal class CameraImageConfig : DeviceValueType
	{
		private TU16 xPixels;

		private TU16 yPixels;

		private TD32 digitalZoomFactor;

		private Sensor cameraId;

		public const ushort TypeCode = 6914;

		public TU16 XPixels
		{
			get
			{
				return xPixels;
			}
			set
			{
				xPixels = value;
			}
		}

		public TU16 YPixels
		{
			get
			{
				return yPixels;
			}
			set
			{
				yPixels = value;
			}
		}

		public TD32 DigitalZoomFactor
		{
			get
			{
				return digitalZoomFactor;
			}
			set
			{
				digitalZoomFactor = value;
			}
		}

		public Sensor CameraId
		{
			get
			{
				return cameraId;
			}
			set
			{
				cameraId = value;
			}
		}

		public override ushort Type_Id
		{
			get
			{
				return TypeCode;
			}
		}

		public override int GetHashCode()
		{
			return 0;
		}

		public override bool Equals(object obj)
		{
			if (obj == null)
			{
				return false;
			}
			// The exact-type test means a subclass instance is not compared field by field here
			// but is handed to base.Equals instead.
			if (obj.GetType() == typeof(CameraImageConfig))
			{
				CameraImageConfig other = (CameraImageConfig)obj;
				if (!xPixels.Equals(other.xPixels))
				{
					return false;
				}
				if (!yPixels.Equals(other.yPixels))
				{
					return false;
				}
				if (!digitalZoomFactor.Equals(other.digitalZoomFactor))
				{
					return false;
				}
				if (!cameraId.Equals(other.cameraId))
				{
					return false;
				}
				return true;
			}
			return base.Equals(obj);
		}

		public static bool operator ==(CameraImageConfig left, CameraImageConfig right)
		{
			// Casting to object keeps this null test from calling this operator again; two nulls
			// are equal, while a null and a non-null are not.
			if ((object)left == null)
			{
				return (object)right == null;
			}
			return left.Equals(right);
		}

		public static bool operator !=(CameraImageConfig left, CameraImageConfig right)
		{
			return !(left == right);
		}

		/// <summary>
		/// Starts with empty numeric wrappers and Sensor.None, so a fresh instance has every field
		/// set before any parsing happens.
		/// </summary>
		public CameraImageConfig()
		{
			xPixels = new TU16();
			yPixels = new TU16();
			digitalZoomFactor = new TD32();
			cameraId = Sensor.None;
		}

		public CameraImageConfig(TU16 xPixels, TU16 yPixels, TD32 digitalZoomFactor, Sensor cameraId)
		{
			this.xPixels = xPixels;
			this.yPixels = yPixels;
			this.digitalZoomFactor = digitalZoomFactor;
			this.cameraId = cameraId;
		}

		public override void ParseBinaryStream(BinaryReader reader, int count)
		{
			try
			{
				// Read order is the wire layout: x pixels, y pixels, zoom, then the sensor enum;
				// reordering these lines would shift every later field.
				Globals.UnPack(reader, out xPixels);
				Globals.UnPack(reader, out yPixels);
				Globals.UnPack(reader, out digitalZoomFactor);
				cameraId = (Sensor)CalrivoSerializeRoot.ReadEnum<Sensor>(reader);
				base.Parsed = ParsedStatus.Complete;
			}
			catch (Exception)
			{
				// Marks the instance as failed before rethrowing, so fields read before the fault
				// stay set but the status shows that the parse did not finish.
				base.Parsed = ParsedStatus.Failed;
				throw;
			}
		}
	}
}
