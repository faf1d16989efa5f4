/*
 * Holds a camera's optical center, focal length and sensor as a device message value, and converts
 * it to and from a binary stream. ToBinaryStream writes the three TD64 values and then the Sensor
 * enum, and ParseBinaryStream reads them back in that same order, so the two methods must change
 * together. Equals compares all four fields, GetHashCode returns a constant, and the == and !=
 * operators handle null operands before calling Equals.
 */
using System;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    [DataAttribute]
    [Obsolete]
    internal class CameraIntrinsics : DeviceValueType
    {
        private TD64 opticalCenterX;

        private TD64 opticalCenterY;

        private TD64 focalLength;

        private Sensor cameraId;

        /// <summary>
        /// Type_Id reports this value to identify the type; the sibling message types here use
        /// 6915, 6917 and 6918.
        /// </summary>
        public const ushort ClassId = 6916;

        /// <summary>
        /// Sets every TD64 to 0.0 and the sensor to Sensor.None, so two default instances compare
        /// equal.
        /// </summary>
        public CameraIntrinsics()
        {
            this.opticalCenterX = new TD64(0.0);
            this.opticalCenterY = new TD64(0.0);
            this.focalLength = new TD64(0.0);
            this.cameraId = Sensor.None;
        }

        public CameraIntrinsics(TD64 opticalCenter_X, TD64 opticalCenter_Y, TD64 focalLength, Sensor cameraId)
        {
            this.opticalCenterX = opticalCenter_X;
            this.opticalCenterY = opticalCenter_Y;
            this.focalLength = focalLength;
            this.cameraId = cameraId;
        }

        public TD64 OpticalCenterX
        {
            get
            {
                return this.opticalCenterX;
            }
            set
            {
                this.opticalCenterX = value;
            }
        }

        public TD64 OpticalCenterY
        {
            get
            {
                return this.opticalCenterY;
            }
            set
            {
                this.opticalCenterY = value;
            }
        }

        public TD64 FocalLength
        {
            get
            {
                return this.focalLength;
            }
            set
            {
                this.focalLength = value;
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
        /// Returns the same value for every instance, which stays consistent with Equals even if
        /// fields change after the object is stored in a hashed collection.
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
            // A subclass instance or an unrelated type is not compared field by field; base.Equals
            // decides instead.
            if (obj.GetType() != typeof(CameraIntrinsics))
            {
                return base.Equals(obj);
            }
            CameraIntrinsics other = (CameraIntrinsics)obj;
            if (!this.opticalCenterX.Equals(other.opticalCenterX))
            {
                return false;
            }
            if (!this.opticalCenterY.Equals(other.opticalCenterY))
            {
                return false;
            }
            if (!this.focalLength.Equals(other.focalLength))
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
        /// Two nulls are equal, and a null left operand with a non-null right is unequal; otherwise
        /// Equals decides, and it returns false for a null right operand.
        /// </summary>
        public static bool operator ==(CameraIntrinsics a, CameraIntrinsics b)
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

        public static bool operator !=(CameraIntrinsics a, CameraIntrinsics b)
        {
            return !(a == b);
        }

        /// <summary>
        /// Writes opticalCenterX, opticalCenterY, focalLength and then the sensor enum; any
        /// exception reaches the caller unchanged.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                this.opticalCenterX.ToBinaryStream(writer);
                this.opticalCenterY.ToBinaryStream(writer);
                this.focalLength.ToBinaryStream(writer);
                CalrivoSerializeRoot.WriteEnum<Sensor>(this.cameraId, writer);
            }
            catch (Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// Reads the fields in the order ToBinaryStream writes them. On success Parsed becomes
        /// Complete. On any exception Parsed becomes Failed and the exception is rethrown, and
        /// fields read before the failing step keep their new values.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                Globals.UnPack<TD64>(reader, out this.opticalCenterX);
                Globals.UnPack<TD64>(reader, out this.opticalCenterY);
                Globals.UnPack<TD64>(reader, out this.focalLength);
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
