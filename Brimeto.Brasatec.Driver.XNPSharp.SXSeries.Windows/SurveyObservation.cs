/*
 * Represents one observation record built from a status, a counter, a time stamp, a lock state and
 * four nested measurements. The last of these is a DistanceDeviation. ParseBinaryStream fills
 * every field in declaration order from a single reader and then sets the base Parsed status to
 * Complete or Failed. It reads the two enums through CalrivoSerializeRoot.ReadEnum and the other
 * fields through Globals.UnPack. Equals compares all eight fields in the same order, so equality
 * of the nested values rests on their own Equals overrides, such as those of DistanceDeviation and
 * TiltMeasurement.
 */
using System;
using System.IO;

namespace DeviceMessages
{
    using Brimeto.Types;
    using Brimeto.Types.Devices;
    using Brimeto.Core.CommonTypes;

    [Data]
    class SurveyObservation : DeviceValueType
    {
        #region Fields
        private ObservationStatus status;
        private TU32 counter;
        private TSyncTime time;
        private LockState lockStatus;
        private DistanceMeasurement distData;
        private AngularPosition angleData;
        private TiltMeasurement tiltData;
        private DistanceDeviation stdDev;
        #endregion

        public const ushort SerialId = 8523;

        #region Constructors

        /// <summary>
        /// Both enums start at Unknown and each nested value is newly constructed, so Equals on a
        /// default instance finds a non-null object in every reference field.
        /// </summary>
        public SurveyObservation()
        {
            this.status = ObservationStatus.Unknown;
            this.counter = new TU32();
            this.time = new TSyncTime();
            this.lockStatus = LockState.Unknown;
            this.distData = new DistanceMeasurement();
            this.angleData = new AngularPosition();
            this.tiltData = new TiltMeasurement();
            this.stdDev = new DistanceDeviation();
        }
        public SurveyObservation(ObservationStatus status, TU32 counter, TSyncTime time, LockState lockStatus, DistanceMeasurement distData, AngularPosition angleData, TiltMeasurement tiltData, DistanceDeviation stdDev)
        {
            this.status = status;
            this.counter = counter;
            this.time = time;
            this.lockStatus = lockStatus;
            this.distData = distData;
            this.angleData = angleData;
            this.tiltData = tiltData;
            this.stdDev = stdDev;
        }

        #endregion

        #region Properties

        public ObservationStatus Status
        {
            get
            {
                return this.status;
            }
            set
            {
                this.status = value;
            }
        }
        public TU32 Counter
        {
            get
            {
                return this.counter;
            }
            set
            {
                this.counter = value;
            }
        }
        public TSyncTime Time
        {
            get
            {
                return this.time;
            }
            set
            {
                this.time = value;
            }
        }
        public LockState LockStatus
        {
            get
            {
                return this.lockStatus;
            }
            set
            {
                this.lockStatus = value;
            }
        }
        public DistanceMeasurement DistData
        {
            get
            {
                return this.distData;
            }
            set
            {
                this.distData = value;
            }
        }
        public AngularPosition AngleData
        {
            get
            {
                return this.angleData;
            }
            set
            {
                this.angleData = value;
            }
        }
        public TiltMeasurement TiltData
        {
            get
            {
                return this.tiltData;
            }
            set
            {
                this.tiltData = value;
            }
        }
        public DistanceDeviation StdDev
        {
            get
            {
                return this.stdDev;
            }
            set
            {
                this.stdDev = value;
            }
        }
        public override ushort Type_Id
        {
            get { return SerialId; }
        }

        #endregion

        #region Public Methods

        #region object method overrides

        /// <summary>
        /// Every instance gets the same hash code, which keeps it consistent with Equals whatever
        /// the fields hold.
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
            // Only an exact SurveyObservation is compared field by field; any other type goes to
            // the base Equals.
            if (obj.GetType() != typeof(SurveyObservation))
            {
                return base.Equals(obj);
            }
            SurveyObservation other = (SurveyObservation)obj;
            // Checks stop at the first mismatch. For example, two records that differ only in
            // lockStatus return false at that check, and distData, angleData, tiltData and stdDev
            // are never compared.
            if (!this.status.Equals(other.status))
            {
                return false;
            }
            if (!this.counter.Equals(other.counter))
            {
                return false;
            }
            if (!this.time.Equals(other.time))
            {
                return false;
            }
            if (!this.lockStatus.Equals(other.lockStatus))
            {
                return false;
            }
            if (!this.distData.Equals(other.distData))
            {
                return false;
            }
            if (!this.angleData.Equals(other.angleData))
            {
                return false;
            }
            if (!this.tiltData.Equals(other.tiltData))
            {
                return false;
            }
            // Delegates to DistanceDeviation.Equals, which compares distance and across.
            if (!this.stdDev.Equals(other.stdDev))
            {
                return false;
            }
            return true;
        }

        public static bool operator ==(SurveyObservation a, SurveyObservation b)
        {
            // Casting to object avoids calling this operator again; two nulls are equal, and a
            // null against a value is unequal.
            if ((object)a == null || (object)b == null)
                return (object)a == null && (object)b == null;
            return a.Equals(b);
        }

        public static bool operator !=(SurveyObservation a, SurveyObservation b)
        {
            return !(a == b);
        }

        #endregion object method overrides

        #region Streaming

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // The order of the reads below is the wire layout. Each read starts where the
                // previous one ended, so swapping two lines would misread every later field.
                this.status = (ObservationStatus)CalrivoSerializeRoot.ReadEnum<ObservationStatus>(reader);
                Globals.UnPack<TU32>(reader, out this.counter);
                Globals.UnPack<TSyncTime>(reader, out this.time);
                // lockStatus is an enum, so like status it is read through ReadEnum rather than
                // UnPack.
                this.lockStatus = (LockState)CalrivoSerializeRoot.ReadEnum<LockState>(reader);
                Globals.UnPack<DistanceMeasurement>(reader, out this.distData);
                Globals.UnPack<AngularPosition>(reader, out this.angleData);
                Globals.UnPack<TiltMeasurement>(reader, out this.tiltData);
                // stdDev is the last field in the layout.
                Globals.UnPack<DistanceDeviation>(reader, out this.stdDev);
                // Set only after all eight reads succeed.
                base.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // Fields after the failing read keep their previous values, and the exception is
                // rethrown to the caller.
                base.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
        #endregion Streaming

        #endregion Public Methods
    };
}
