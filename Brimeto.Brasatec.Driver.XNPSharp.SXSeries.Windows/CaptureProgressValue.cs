/*
 * Carries one capture-progress record. It holds two TU16 counters, for images captured and images
 * total, and two TU32 values, for elapsed and predicted time, each behind a get/set property.
 * Equality compares the four fields in declaration order. ToBinaryStream writes only those four
 * fields, in that same order, so a reader must consume them in that sequence. Type_Id reports the
 * type's fixed identifier.
 */
using System;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    [Data]
    internal class CaptureProgressValue : DeviceValueType
    {
        private TU16 imagesCaptured;

        private TU16 imagesTotal;

        private TU32 timeElapsed;

        private TU32 timePredicted;

        public const ushort TypeIdValue = 12545;

        /// <summary>
        /// Each field gets its own instance, so Equals and ToBinaryStream, which call into every
        /// field, meet no null after this constructor.
        /// </summary>
        public CaptureProgressValue()
        {
            this.imagesCaptured = new TU16();
            this.imagesTotal = new TU16();
            this.timeElapsed = new TU32();
            this.timePredicted = new TU32();
        }

        /// <summary>
        /// Keeps the arguments as passed, with no null check; a null one makes a later Equals or
        /// ToBinaryStream call throw when it reaches that field.
        /// </summary>
        public CaptureProgressValue(TU16 imagesCaptured, TU16 imagesTotal, TU32 timeElapsed, TU32 timePredicted)
        {
            this.imagesCaptured = imagesCaptured;
            this.imagesTotal = imagesTotal;
            this.timeElapsed = timeElapsed;
            this.timePredicted = timePredicted;
        }

        public TU16 ImagesCaptured
        {
            get
            {
                return this.imagesCaptured;
            }
            set
            {
                this.imagesCaptured = value;
            }
        }

        public TU16 ImagesTotal
        {
            get
            {
                return this.imagesTotal;
            }
            set
            {
                this.imagesTotal = value;
            }
        }

        public TU32 TimeElapsed
        {
            get
            {
                return this.timeElapsed;
            }
            set
            {
                this.timeElapsed = value;
            }
        }

        public TU32 TimePredicted
        {
            get
            {
                return this.timePredicted;
            }
            set
            {
                this.timePredicted = value;
            }
        }

        public override ushort Type_Id
        {
            get
            {
                return TypeIdValue;
            }
        }

        public override int GetHashCode()
        {
            return 0;
        }

        /// <summary>
        /// Null gives false, and an object whose runtime type is not exactly this class goes to
        /// base.Equals. Otherwise the first differing field returns false: two instances differing
        /// only in timePredicted pass three checks and fail the fourth.
        /// </summary>
        public override bool Equals(object obj)
        {
            if (obj == null)
            {
                return false;
            }

            if (obj.GetType() != typeof(CaptureProgressValue))
            {
                return base.Equals(obj);
            }

            CaptureProgressValue other = (CaptureProgressValue)obj;
            if (!this.imagesCaptured.Equals(other.imagesCaptured))
            {
                return false;
            }
            if (!this.imagesTotal.Equals(other.imagesTotal))
            {
                return false;
            }
            if (!this.timeElapsed.Equals(other.timeElapsed))
            {
                return false;
            }
            if (!this.timePredicted.Equals(other.timePredicted))
            {
                return false;
            }
            return true;
        }

        /// <summary>
        /// Both null gives true, and a null left side alone gives false. Otherwise a.Equals(b)
        /// decides, which is false when only b is null.
        /// </summary>
        public static bool operator ==(CaptureProgressValue a, CaptureProgressValue b)
        {
            if ((object)a == null && (object)b == null)
            {
                return true;
            }
            if ((object)a != null)
            {
                return a.Equals(b);
            }
            return false;
        }

        public static bool operator !=(CaptureProgressValue a, CaptureProgressValue b)
        {
            return !(a == b);
        }

        /// <summary>
        /// The catch rethrows unchanged; fields written before a failing one stay in the writer's
        /// stream.
        /// </summary>
        public override void ToBinaryStream(global::System.IO.BinaryWriter writer)
        {
            try
            {
                this.imagesCaptured.ToBinaryStream(writer);
                this.imagesTotal.ToBinaryStream(writer);
                this.timeElapsed.ToBinaryStream(writer);
                this.timePredicted.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                throw;
            }
        }
    }
}
