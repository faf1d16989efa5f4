/*
 * Holds an X, Y and Z coordinate with the sensor they belong to as a device message value, and
 * converts it to and from a binary stream. ToBinaryStream writes x, y and z and then the Sensor
 * enum, and ParseBinaryStream reads the same sequence back, so the field order in both must match.
 * Equals compares all four fields, GetHashCode returns a constant, and the == and != operators
 * handle nulls before calling Equals.
 */
using System;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    [DataAttribute]
    [Obsolete]
    internal class SpatialPoint : DeviceValueType
    {
        private TD64 x;

        private TD64 y;

        private TD64 z;

        private Sensor cameraId;

        /// <summary>
        /// Type_Id returns this value so the type can be told apart from the other message types.
        /// </summary>
        public const ushort ClassId = 6918;

        /// <summary>
        /// All three coordinates start at 0.0 and the sensor at Sensor.None, so default instances
        /// compare equal.
        /// </summary>
        public SpatialPoint()
        {
            this.x = new TD64(0.0);
            this.y = new TD64(0.0);
            this.z = new TD64(0.0);
            this.cameraId = Sensor.None;
        }

        public SpatialPoint(TD64 x, TD64 y, TD64 z, Sensor cameraId)
        {
            this.x = x;
            this.y = y;
            this.z = z;
            this.cameraId = cameraId;
        }

        public TD64 X
        {
            get
            {
                return this.x;
            }
            set
            {
                this.x = value;
            }
        }

        public TD64 Y
        {
            get
            {
                return this.y;
            }
            set
            {
                this.y = value;
            }
        }

        public TD64 Z
        {
            get
            {
                return this.z;
            }
            set
            {
                this.z = value;
            }
        }

        public Sensor CameraId
        {
            get
            {
                return this.cameraId;
            }
            set
            {
                this.cameraId = value;
            }
        }

        public override ushort Type_Id
        {
            get
            {
                return ClassId;
            }
        }

        /// <summary>
        /// The constant keeps hashing consistent with Equals even after the coordinates are changed
        /// through the setters.
        /// </summary>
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
            // Anything other than an exact SpatialPoint, including a subclass, is left to
            // base.Equals.
            if (obj.GetType() != typeof(SpatialPoint))
            {
                return base.Equals(obj);
            }
            SpatialPoint other = (SpatialPoint)obj;
            if (!this.x.Equals(other.x))
            {
                return false;
            }
            if (!this.y.Equals(other.y))
            {
                return false;
            }
            if (!this.z.Equals(other.z))
            {
                return false;
            }
            if (!this.cameraId.Equals(other.cameraId))
            {
                return false;
            }
            return true;
        }

        /// <summary>
        /// For example, null == null is true, null == p is false, and p == null calls
        /// p.Equals(null), which returns false.
        /// </summary>
        public static bool operator ==(SpatialPoint a, SpatialPoint b)
        {
            if ((object)a == null && (object)b == null)
            {
                return true;
            }
            if ((object)a == null)
            {
                return false;
            }
            return a.Equals(b);
        }

        public static bool operator !=(SpatialPoint a, SpatialPoint b)
        {
            return !(a == b);
        }

        /// <summary>
        /// Writes x, y, z and then the sensor enum; exceptions reach the caller unchanged and no
        /// state is altered.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                this.x.ToBinaryStream(writer);
                this.y.ToBinaryStream(writer);
                this.z.ToBinaryStream(writer);
                CalrivoSerializeRoot.WriteEnum<Sensor>(this.cameraId, writer);
            }
            catch (Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// Mirrors ToBinaryStream's order. Parsed is set to Complete only after all four reads
        /// succeed; on any exception it is set to Failed and the exception is rethrown, and
        /// coordinates read before the failing step keep their new values.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                Globals.UnPack<TD64>(reader, out this.x);
                Globals.UnPack<TD64>(reader, out this.y);
                Globals.UnPack<TD64>(reader, out this.z);
                this.cameraId = (Sensor)CalrivoSerializeRoot.ReadEnum<Sensor>(reader);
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
