/*
 * Defines the total-station set of interface keys. Each public static readonly field pairs one
 * instrument interface with a string name, held in an InterfaceType<T>. The static constructor
 * creates all 21 keys once, and the runtime runs it before any of these fields is first read. The
 * protected constructor passes a name to the base InterfaceType so that derived classes can define
 * keys of their own.
 */
using Brimeto.Brasatec.Interfaces.TotalStation.InternalMotionSensor;
using Brimeto.Brasatec.Interfaces.TotalStation.Observations;
using Brimeto.Brasatec.Interfaces.TotalStation.RadioConfigurationTS;
using Brimeto.Brasatec.Interfaces.TotalStation.Search;
using Brimeto.Brasatec.Interfaces.TotalStation.Targets;
using Brimeto.Brasatec.Interfaces.TotalStation.TargetAiming;

namespace Brimeto.Brasatec.Interfaces.TotalStation
{
    public class InterfaceTypeTotalStation : InterfaceType
    {

        /// <summary>
        /// These fields have no initializers and get their values only in the static constructor,
        /// so a new key needs both a field here and an assignment there; without the assignment it
        /// stays null.
        /// </summary>
        public static readonly Brimeto.Brasatec.InterfaceType<IBrasatecMeasurement> Measurement;


        public static readonly Brimeto.Brasatec.InterfaceType<IBrasatecMeasurePoints> MeasurePoints;


        public static readonly Brimeto.Brasatec.InterfaceType<IBrasatecSearchAndMeasure> SearchAndMeasure;


        public static readonly Brimeto.Brasatec.InterfaceType<IBrasatecTracking> Tracking;


        public static readonly Brimeto.Brasatec.InterfaceType<IBrasatecSearch> Search;


        public static readonly Brimeto.Brasatec.InterfaceType<IBrasatecMultiTargetSearch> MultiTargetSearch;


        /// <summary>
        /// The name string for this key is "Target", matching the field name rather than the plural
        /// interface name IBrasatecTargets.
        /// </summary>
        public static readonly Brimeto.Brasatec.InterfaceType<IBrasatecTargets> Target;


        public static readonly Brimeto.Brasatec.InterfaceType<IBrasatecTrackLight> TrackLight;


        public static readonly Brimeto.Brasatec.InterfaceType<IBrasatecReticle> Reticle;


        public static readonly Brimeto.Brasatec.InterfaceType<IBrasatecReferenceCircle> ReferenceCircle;


        public static readonly Brimeto.Brasatec.InterfaceType<IBrasatecHorizontalAngleAdjustment> HorizontalAngleAdjustment;


        public static readonly Brimeto.Brasatec.InterfaceType<IBrasatecLaserPlummet> LaserPlummet;


        /// <summary>
        /// The generic argument is IBrasatecTargetAimingBeta, but the name passed in the static
        /// constructor is "TargetAiming", the same as the field.
        /// </summary>
        public static readonly Brimeto.Brasatec.InterfaceType<IBrasatecTargetAimingBeta> TargetAiming;


        public static readonly Brimeto.Brasatec.InterfaceType<IBrasatecFace> Face;


        public static readonly Brimeto.Brasatec.InterfaceType<IBrasatecIdleAngles> IdleAngles;


        public static readonly Brimeto.Brasatec.InterfaceType<IBrasatecServoFocus> ServoFocus;


        public static readonly Brimeto.Brasatec.InterfaceType<IBrasatecServoFocusAdvanced> ServoFocusAdvanced;


        public static readonly Brimeto.Brasatec.InterfaceType<IBrasatecRadioConfigurationTS> RadioConfigurationTS;


        /// <summary>
        /// Like every key here, this one is typed by its interface, so a caller holding it gets
        /// IBrasatecInternalMotionSensor as T without a cast.
        /// </summary>
        public static readonly Brimeto.Brasatec.InterfaceType<IBrasatecInternalMotionSensor> InternalMotionSensor;

        /// <summary>
        /// Interface for scanning targets.
        /// </summary>
        public static readonly InterfaceType<IBrasatecTargetIdScanning> TargetIdScanning;

        /// <summary>
        /// Interface which includes the incline and face information when the instrument is in idle state.
        /// </summary>
        public static readonly InterfaceType<IBrasatecIdleData> IdleData;

        /// <summary>
        /// Because this constructor is protected, only derived classes can create further keys; the
        /// name goes unchanged to the base InterfaceType constructor.
        /// </summary>
        protected InterfaceTypeTotalStation(System.String name) : base(name)
        {
        }

        /// <summary>
        /// Assigns each declared field exactly once. The order differs from the declaration order
        /// and has no effect, since no assignment reads another field. A static readonly field can
        /// be set only here or in its initializer.
        /// </summary>
        static InterfaceTypeTotalStation()
        {
            Measurement = new InterfaceType<IBrasatecMeasurement>("Measurement");
            SearchAndMeasure = new InterfaceType<IBrasatecSearchAndMeasure>("SearchAndMeasure");
            MultiTargetSearch = new InterfaceType<IBrasatecMultiTargetSearch>("MultiTargetSearch");
            Target = new InterfaceType<IBrasatecTargets>("Target");
            TrackLight = new InterfaceType<IBrasatecTrackLight>("TrackLight");
            TargetIdScanning = new InterfaceType<IBrasatecTargetIdScanning>("TargetIdScanning");
            InternalMotionSensor = new InterfaceType<IBrasatecInternalMotionSensor>("InternalMotionSensor");
            RadioConfigurationTS = new InterfaceType<IBrasatecRadioConfigurationTS>("RadioConfigurationTS");
            MeasurePoints = new InterfaceType<IBrasatecMeasurePoints>("MeasurePoints");
            IdleData = new InterfaceType<IBrasatecIdleData>("IdleData");
            TargetAiming = new InterfaceType<IBrasatecTargetAimingBeta>("TargetAiming");
            Reticle = new InterfaceType<IBrasatecReticle>("Reticle");
            Face = new InterfaceType<IBrasatecFace>("Face");
            Search = new InterfaceType<IBrasatecSearch>("Search");
            Tracking = new InterfaceType<IBrasatecTracking>("Tracking");
            IdleAngles = new InterfaceType<IBrasatecIdleAngles>("IdleAngles");
            ServoFocus = new InterfaceType<IBrasatecServoFocus>("ServoFocus");
            ReferenceCircle = new InterfaceType<IBrasatecReferenceCircle>("ReferenceCircle");
            LaserPlummet = new InterfaceType<IBrasatecLaserPlummet>("LaserPlummet");
            ServoFocusAdvanced = new InterfaceType<IBrasatecServoFocusAdvanced>("ServoFocusAdvanced");
            // This is the last of the 21 assignments. For every key, the string name is identical
            // to its field name.
            HorizontalAngleAdjustment = new InterfaceType<IBrasatecHorizontalAngleAdjustment>("HorizontalAngleAdjustment");
        }
    }
}
