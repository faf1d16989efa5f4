/*
 * Carries a measurement status, two TD64 values named trunnion and sighting, and a tilt
 * compensation state, tagged by SerialId. ToBinaryStream writes these four in that order, sending
 * the two enums through CalrivoSerializeRoot.WriteEnum and the TD64 values through their own
 * ToBinaryStream. SurveyObservation reads an instance of this type as its tiltData field and
 * compares it through the Equals defined here.
 */
using System;
using System.IO;

namespace DeviceMessages
{
    using Brimeto.Types;
    using Brimeto.Types.Devices;

    [Data]
    class TiltMeasurement : DeviceValueType
    {
        #region Fields
        private MeasurementStatus status;
        private TD64 trunnion;
        private TD64 sighting;
        private TiltCompensationState tiltCompensationState;
        #endregion

        public const ushort SerialId = 29631;

        #region Constructors

        public TiltMeasurement()
        {
            this.status = MeasurementStatus.Unknown;
            this.trunnion = new TD64();
            this.sighting = new TD64();
            // default gives the zero value of TiltCompensationState, whereas status starts at its
            // named Unknown member.
            this.tiltCompensationState = default(TiltCompensationState);
        }
        public TiltMeasurement(MeasurementStatus status, TD64 trunnion, TD64 sighting, TiltCompensationState tiltCompensationState)
        {
            this.status = status;
            this.trunnion = trunnion;
            this.sighting = sighting;
            this.tiltCompensationState = tiltCompensationState;
        }

        #endregion

        #region Properties

        public MeasurementStatus Status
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
        public TD64 Trunnion
        {
            get
            {
                return this.trunnion;
            }
            set
            {
                this.trunnion = value;
            }
        }
        public TD64 Sighting
        {
            get
            {
                return this.sighting;
            }
            set
            {
                this.sighting = value;
            }
        }
        public TiltCompensationState TiltCompensation
        {
            get
            {
                return this.tiltCompensationState;
            }
            set
            {
                this.tiltCompensationState = value;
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
        /// The same hash code for every instance keeps it consistent with Equals.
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
            // Only an exact TiltMeasurement is compared field by field; any other type goes to the
            // base Equals.
            if (obj.GetType() != typeof(TiltMeasurement))
            {
                return base.Equals(obj);
            }
            TiltMeasurement other = (TiltMeasurement)obj;
            // Fields are compared in declaration order, and the method returns false at the first
            // one that differs.
            if (!this.status.Equals(other.status))
            {
                return false;
            }
            if (!this.trunnion.Equals(other.trunnion))
            {
                return false;
            }
            if (!this.sighting.Equals(other.sighting))
            {
                return false;
            }
            if (!this.tiltCompensationState.Equals(other.tiltCompensationState))
            {
                return false;
            }
            return true;
        }

        public static bool operator ==(TiltMeasurement a, TiltMeasurement b)
        {
            // Casting to object avoids calling this operator again; two nulls are equal, and a
            // null against a value is unequal.
            if ((object)a == null || (object)b == null)
                return (object)a == null && (object)b == null;
            return a.Equals(b);
        }

        public static bool operator !=(TiltMeasurement a, TiltMeasurement b)
        {
            return !(a == b);
        }

        #endregion object method overrides

        #region Streaming

        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // The call order fixes the byte layout: status, trunnion, sighting, then the
                // compensation state.
                CalrivoSerializeRoot.WriteEnum<MeasurementStatus>(this.status, writer);
                this.trunnion.ToBinaryStream(writer);
                this.sighting.ToBinaryStream(writer);
                // The compensation state is an enum like status, so it is also written through
                // WriteEnum.
                CalrivoSerializeRoot.WriteEnum<TiltCompensationState>(this.tiltCompensationState, writer);
            }
            catch (Exception)
            {
                throw;
            }
        }

        #endregion Streaming

        #endregion Public Methods

        /// <summary>
        /// These four auto-properties have their own backing storage, separate from the status,
        /// trunnion, sighting and tiltCompensationState fields. Equals and ToBinaryStream read only
        /// those fields.
        /// </summary>
        public MeasurementStatus f { get; set; }

        public TD64 g { get; set; } = new TD64();

        public TD64 h { get; set; } = new TD64();

        public TiltCompensationState i { get; set; }
    };
}
