/*
 * Holds one snapshot of tilt sensor state, from state and status enums through raw X and Y
 * readings to plane and current trunnion and sighting values, tagged with Type_Id 0x2503. Both
 * constructors fill every field, either with defaults or from twelve arguments given in
 * declaration order, and each field has a plain get/set property. Equality compares all twelve
 * fields, and the == and != operators route through Equals, treating two null references as equal.
 */
namespace DeviceMessages
{
    using System;
    using Brimeto.Core.XnpInternal;
    using Brimeto.Types;
    using Brimeto.Types.Devices;

    [DataAttribute]
    internal class TiltSensorState : DeviceValueType
    {
        private TiltCompensationState compensationState;
        private MeasurementStatus tiltStatusToIm;
        private TiltMachineState tiltStateMachineState;
        private TS32 tiltRawOutputX;
        private TS32 tiltRawOutputY;
        private Mode3 tiltRawOutputStatus;
        private TS8 tiltRawOutputTemperature;
        private TBool updatePlane;
        private TD64 planeTrunnion;
        private TD64 planeSighting;
        private TD64 trunnion;
        private TD64 sighting;
        /// <summary>
        /// This constant holds the same number as the literal returned by Type_Id; changing one
        /// without the other makes them disagree.
        /// </summary>
        public const ushort TypeIdValue = 0x2503;

        public TiltSensorState()
        {
            // The two state enums start from the literal 0 and the status enums from named
            // members, so a default instance has every enum at a known value and every wrapper
            // freshly constructed.
            this.compensationState = 0;
            this.tiltStatusToIm = MeasurementStatus.a;
            this.tiltStateMachineState = 0;
            this.tiltRawOutputX = new TS32();
            this.tiltRawOutputY = new TS32();
            this.tiltRawOutputStatus = Mode3.Mode0;
            this.tiltRawOutputTemperature = new TS8();
            this.updatePlane = new TBool();
            this.planeTrunnion = new TD64();
            this.planeSighting = new TD64();
            this.trunnion = new TD64();
            this.sighting = new TD64();
        }

        /// <summary>
        /// Arguments are taken by position, in the same order as the fields, and stored as given
        /// with no checks.
        /// </summary>
        public TiltSensorState(TiltCompensationState tiltCompensationState, MeasurementStatus tiltStatusToIm, TiltMachineState tiltStateMachineState, TS32 tiltRawOutputX, TS32 tiltRawOutputY, Mode3 tiltRawOutputStatus, TS8 tiltRawOutputTemperature, TBool updatePlane, TD64 planeTrunnion, TD64 planeSighting, TD64 trunnion, TD64 sighting)
        {
            this.compensationState = tiltCompensationState;
            this.tiltStatusToIm = tiltStatusToIm;
            this.tiltStateMachineState = tiltStateMachineState;
            this.tiltRawOutputX = tiltRawOutputX;
            this.tiltRawOutputY = tiltRawOutputY;
            this.tiltRawOutputStatus = tiltRawOutputStatus;
            this.tiltRawOutputTemperature = tiltRawOutputTemperature;
            this.updatePlane = updatePlane;
            this.planeTrunnion = planeTrunnion;
            this.planeSighting = planeSighting;
            this.trunnion = trunnion;
            this.sighting = sighting;
        }

        public TiltCompensationState CompensationState
        {
            get
            {
                return this.compensationState;
            }
            set
            {
                this.compensationState = value;
            }
        }

        public MeasurementStatus TiltStatusToIm
        {
            get
            {
                return this.tiltStatusToIm;
            }
            set
            {
                this.tiltStatusToIm = value;
            }
        }

        public TiltMachineState TiltStateMachineState
        {
            get
            {
                return this.tiltStateMachineState;
            }
            set
            {
                this.tiltStateMachineState = value;
            }
        }

        public TS32 TiltRawOutputX
        {
            get
            {
                return this.tiltRawOutputX;
            }
            set
            {
                this.tiltRawOutputX = value;
            }
        }

        public TS32 TiltRawOutputY
        {
            get
            {
                return this.tiltRawOutputY;
            }
            set
            {
                this.tiltRawOutputY = value;
            }
        }

        public Mode3 TiltRawOutputStatus
        {
            get
            {
                return this.tiltRawOutputStatus;
            }
            set
            {
                this.tiltRawOutputStatus = value;
            }
        }

        public TS8 TiltRawOutputTemperature
        {
            get
            {
                return this.tiltRawOutputTemperature;
            }
            set
            {
                this.tiltRawOutputTemperature = value;
            }
        }

        public TBool UpdatePlane
        {
            get
            {
                return this.updatePlane;
            }
            set
            {
                this.updatePlane = value;
            }
        }

        public TD64 PlaneTrunnion
        {
            get
            {
                return this.planeTrunnion;
            }
            set
            {
                this.planeTrunnion = value;
            }
        }

        public TD64 PlaneSighting
        {
            get
            {
                return this.planeSighting;
            }
            set
            {
                this.planeSighting = value;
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

        /// <summary>
        /// Returns the literal 0x2503 rather than TypeIdValue; both hold the same number.
        /// </summary>
        public override ushort Type_Id
        {
            get
            {
                return 0x2503;
            }
        }

        /// <summary>
        /// A constant hash keeps the contract with Equals, since any two equal instances hash
        /// alike. It also places every instance in the same bucket of a hashed collection.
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
            // The exact-type check sends subclasses and unrelated types to base.Equals instead of
            // the field comparison, so a derived instance is never compared field by field here.
            if (obj.GetType() != typeof(TiltSensorState))
            {
                return base.Equals(obj);
            }
            TiltSensorState other = (TiltSensorState) obj;
            // Fields are compared in declaration order, and && stops at the first mismatch. The
            // wrapper fields are cast to object so that the object overload of Equals is the one
            // called.
            return this.compensationState.Equals(other.compensationState)
                && this.tiltStatusToIm.Equals(other.tiltStatusToIm)
                && this.tiltStateMachineState.Equals(other.tiltStateMachineState)
                && this.tiltRawOutputX.Equals((object) other.tiltRawOutputX)
                && this.tiltRawOutputY.Equals((object) other.tiltRawOutputY)
                && this.tiltRawOutputStatus.Equals(other.tiltRawOutputStatus)
                && this.tiltRawOutputTemperature.Equals((object) other.tiltRawOutputTemperature)
                && this.updatePlane.Equals(other.updatePlane)
                && this.planeTrunnion.Equals((object) other.planeTrunnion)
                && this.planeSighting.Equals((object) other.planeSighting)
                && this.trunnion.Equals((object) other.trunnion)
                && this.sighting.Equals((object) other.sighting);
        }

        public static bool operator ==(TiltSensorState a, TiltSensorState b)
        {
            // Casting to object keeps the null test from re-entering this operator, which would
            // otherwise recurse without end. For example, a null with b null gives true, and a
            // null with b non-null gives false. A non-null a defers to Equals, which returns false
            // for a null b.
            if ((object) a == null)
            {
                return (object) b == null;
            }
            return a.Equals(b);
        }

        public static bool operator !=(TiltSensorState a, TiltSensorState b)
        {
            // Defined as the negation of ==, so the two operators can never disagree.
            return !(a == b);
        }
    }
}
