/*
 * Carries a column, row and distance together with a sensor as a device message value. Equals
 * compares the four fields in turn and returns false at the first mismatch. GetHashCode returns a
 * constant, and the == and != operators handle null operands before calling Equals.
 */
using System;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    [DataAttribute]
    [Obsolete]
    internal class PixelLocation : DeviceValueType
    {
        private TD64 column;

        private TD64 row;

        private TD64 distance;

        private Sensor cameraId;

        /// <summary>
        /// Type_Id returns this value to identify the type among the message types.
        /// </summary>
        public const ushort ClassId = 6917;

        /// <summary>
        /// Starts the TD64 fields from their parameterless constructor rather than an explicit 0.0,
        /// and the sensor at Sensor.None.
        /// </summary>
        public PixelLocation()
        {
            this.column = new TD64();
            this.row = new TD64();
            this.distance = new TD64();
            this.cameraId = Sensor.None;
        }

        public PixelLocation(TD64 column, TD64 row, TD64 distance, Sensor cameraId)
        {
            this.column = column;
            this.row = row;
            this.distance = distance;
            this.cameraId = cameraId;
        }

        public TD64 Column
        {
            get
            {
                return this.column;
            }
            set
            {
                this.column = value;
            }
        }

        public TD64 Row
        {
            get
            {
                return this.row;
            }
            set
            {
                this.row = value;
            }
        }

        public TD64 Distance
        {
            get
            {
                return this.distance;
            }
            set
            {
                this.distance = value;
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
        /// Every instance hashes alike, so instances that Equals treats as equal always share a
        /// hash code.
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
            // Only an exact PixelLocation is compared field by field; a subclass or any other type
            // goes to base.Equals.
            if (obj.GetType() != typeof(PixelLocation))
            {
                return base.Equals(obj);
            }
            PixelLocation other = (PixelLocation)obj;
            if (!this.column.Equals(other.column))
            {
                return false;
            }
            if (!this.row.Equals(other.row))
            {
                return false;
            }
            if (!this.distance.Equals(other.distance))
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
        /// With both operands null the result is true; a null left operand alone gives false; a
        /// null right operand reaches Equals, which returns false.
        /// </summary>
        public static bool operator ==(PixelLocation a, PixelLocation b)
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

        public static bool operator !=(PixelLocation a, PixelLocation b)
        {
            return !(a == b);
        }
    }
}
