/*
 * Keeps the currently selected measurement target and pushes it to the instrument. The supported
 * list of five fixed types, plus a laser pointer type when the instrument reports that mode,
 * drives the checks in CreateTarget and SetTarget. SetTarget validates the target, stores it,
 * applies it to the instrument and raises the change event inside a command bracket. If any of
 * those steps throws, it restores the previous target. For advanced prism targets, the prism state
 * is read from the instrument on every assignment and on RefreshPrismState.
 */
namespace DeviceMessages
{
    using System;
    using System.Collections.Generic;
    using Brimeto.Brasatec;
    using Brimeto.Brasatec.DriverCommon;
    using Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Targets;
    using Brimeto.Brasatec.Interfaces.TotalStation.Targets;

    internal partial class TargetManager : BrasatecTargetsBase
    {
        private readonly InstrumentSensor sensor;
        /// <summary>
        /// Last target assigned. It is null until a SetTarget succeeds, and GetTarget returns it as
        /// it is.
        /// </summary>
        private ITarget target;

        public TargetManager(InstrumentSensor sensor)
        {
            this.sensor = sensor;
        }

        public override IEnumerable<TargetType> ListSupportedTargetTypes()
        {
            yield return TargetType.DirectReflex;
            yield return TargetType.Prism;
            yield return TargetType.PrismAdvanced;
            yield return TargetType.Brimeto360Passive;
            yield return TargetType.BrimetoMultiTrackPassive;

            // The instrument is queried on every enumeration, so the list can change with its
            // current mode.
            if (this.sensor.Instrument.IsLaserPointerSupportedMode())
            {
                yield return TargetType.LaserPointerAdvanced;
            }
        }

        public override ITarget GetTarget()
        {
            return this.target;
        }

        public override void SetTarget(ITarget target)
        {
            if (target == null)
            {
                throw new ArgumentNullException("target");
            }

            if (!this.IsTargetTypeSupported(target.TargetType))
            {
                throw new ArgumentException("Target not supported.", "target");
            }

            // This device-level check runs before the command begins, and a failure raises
            // NotSupportedModeException rather than ArgumentException.
            if (!this.sensor.Instrument.ValidateTarget(target))
            {
                throw new NotSupportedModeException("Laser not compatible with tele camera");
            }

            this.sensor.CommandBegin("SetTarget");
            // Saved so the catch block can roll back the stored target if applying it or notifying
            // listeners fails.
            ITarget oldValue = this.target;

            try
            {
                // The target is stored, and its prism state read, before ApplyTarget runs.
                // OnTargetChanged fires only after the instrument has accepted the target.
                this.AssignTarget(target);
                this.sensor.Instrument.ApplyTarget(target);

                this.OnTargetChanged(target);
            }
            catch (Exception exception)
            {
                // Reassigning the old value also rereads the prism state if that value is an
                // advanced prism target; a null old value simply clears the selection.
                this.AssignTarget(oldValue);
                this.sensor.LogAndThrowException(Logger.GetMethodName("SetTarget"), exception);
            }
            finally
            {
                this.sensor.CommandEnd();
            }
        }
        
        public override ITarget CreateTarget(TargetType targetType)
        {
            if (!this.IsTargetTypeSupported(targetType))
            {
                throw new ArgumentException("Given target type is not supported.", "targetType");
            }

            // Each case returns a new default object, so callers never share an instance.
            switch (targetType)
            {
                case TargetType.DirectReflex:
                {
                    return new DefaultDirectReflexTarget(false);
                }

                case TargetType.Prism:
                {
                    return new DefaultPrismTarget();
                }

                case TargetType.PrismAdvanced:
                {
                    // Offers the Auto and Culumated working modes with Auto selected, the same as
                    // the two passive Brimeto types below.
                    return new DefaultPrismAdvancedTarget(new[] { WorkingMode.Auto, WorkingMode.Culumated }, WorkingMode.Auto);
                }

                case TargetType.Brimeto360Passive:
                {
                    return new DefaultBrimeto360PassiveTarget(new[] { WorkingMode.Auto, WorkingMode.Culumated }, WorkingMode.Auto);
                }

                case TargetType.BrimetoMultiTrackPassive:
                {
                    return new DefaultBrimetoMultiTrackPassiveTarget(new[] { WorkingMode.Auto, WorkingMode.Culumated }, WorkingMode.Auto);
                }

                case TargetType.LaserPointerAdvanced:
                {
                    return new DefaultLaserPointerAdvancedTarget(LaserPointerOperationMode.Abn);
                }

                default:
                {
                    throw new ArgumentException("Given target type is not supported.", "targetType");
                }
            }
        }

        private bool IsTargetTypeSupported(TargetType targetType)
        {
            return this.IsSupported(targetType);
        }

        /// <summary>
        /// Change the internal state of the target.
        /// </summary>
        internal void RefreshPrismState()
        {
            // Only advanced prism targets are refreshed and announced; any other target leaves the
            // stored state and the listeners untouched.
            var advancedPrismTarget = this.target as IPrismAdvancedTarget;
            if (advancedPrismTarget != null)
            {
                ((DefaultPrismAdvancedTarget)advancedPrismTarget).SetState(ReadTargetState());
                this.OnTargetChanged(this.target);
            }
        }

        internal void AssignTarget(ITarget target)
        {
            // Only stores the target and reads the prism state; applying it to the instrument is
            // left to callers such as SetTarget.
            this.target = target;

            // Special case; state is not known when creating the target
            var prismAdvancedTarget = this.target as IPrismAdvancedTarget;
            if (prismAdvancedTarget != null)
            {
                ((DefaultPrismAdvancedTarget)prismAdvancedTarget).SetState(ReadTargetState());
            }
        }

        private TargetState ReadTargetState()
        {
            // Maps the instrument's prism flag to Prism when set, otherwise to None.
            return this.sensor.Instrument.GetTargetType_IsPrism() ? TargetState.Prism : TargetState.None;
        }
    }
}
