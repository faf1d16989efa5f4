/*
 * Simulates target management for a mocked total station: the sensor's simulator timer drives the
 * target state alongside the public get, set and create calls. SetTarget checks the target, marks
 * an advanced prism target invalid, waits, stores it, resets the tick counter and raises the
 * change event. Each timer tick then counts while an advanced target in Standard mode stays
 * invalid, and on the third tick it marks the target valid and raises the change event again.
 */
namespace CalibrationHosting
{
    using System;
    using System.Collections.Generic;
    using Brimeto.Brasatec.Driver.MockBase;
    using Brimeto.Brasatec.Driver.MockTotalStation;
    using Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Targets;
    using Brimeto.Brasatec.Interfaces.TotalStation.Targets;

    /// <summary>
    /// Default target managment for a mocked total station. No distance modifications are applied to the target!
    /// </summary>
    internal class SensorTargetProvider : BrasatecTargetsBase
    {
        private readonly MockSensor sensor;

        private int tickCount = 0;
        /// <summary>
        /// Starts as a plain prism target, which the tick handler ignores, so ticks change nothing
        /// until an advanced target is set.
        /// </summary>
        private ITarget currentTarget = new DefaultPrismTarget();

        public SensorTargetProvider(MockSensor sensor)
        {
            this.sensor = sensor;
            // This subscription is what drives the delayed validation in OnTimerTicks.
            this.sensor.Simulator.TimerTicks += this.OnTimerTicks;
        }

        public override IEnumerable<TargetType> ListSupportedTargetTypes()
        {
            yield return TargetType.DirectReflex;
            yield return TargetType.Prism;
            yield return TargetType.PrismAdvanced;
        }

        public override ITarget GetTarget()
        {
            return this.currentTarget;
        }

        public override void SetTarget(ITarget target)
        {
            if (target == null)
                throw new ArgumentNullException(nameof(target));

            if (!this.IsSupportedTarget(target))
                throw new ArgumentException("Target not supported", nameof(target));

            // Marking the target invalid makes the tick handler count it toward validation again.
            if (target is DefaultPrismAdvancedTarget)
                (target as DefaultPrismAdvancedTarget).SetState(TargetState.Invalid);

            // If this throws, the previous target and tick count are kept and no change event is
            // raised.
            this.sensor.ThrowSensorErrors();

            MockSimulatorBase.WaitTimeOut(1000);

            this.currentTarget = target;
            // With the count reset, an advanced target in Standard mode turns valid on the third
            // tick after this call: ticks 1 and 2 only count, and tick 3 applies the target.
            this.tickCount = 0;

            // Trigger the changed event of the current target.
            this.OnTargetChanged(target);
        }

        public override ITarget CreateTarget(TargetType targetType)
        {
            if (!this.IsSupported(targetType))
                throw new ArgumentException("Given target type is not supported");

            if (!this.IsSupported(targetType))
                throw new ArgumentException("Target type is not supported.", nameof(targetType));

            // An advanced target is created in Standard mode, the only mode in which the tick
            // handler validates it.
            if (targetType.Equals(TargetType.DirectReflex))
                return new DefaultDirectReflexTarget();

            if (targetType.Equals(TargetType.Prism))
                return new DefaultPrismTarget();

            if (targetType.Equals(TargetType.PrismAdvanced))
                return new DefaultPrismAdvancedTarget(supportedWorkingModes: new WorkingMode[] { WorkingMode.Tracking, WorkingMode.SingleShot, WorkingMode.Standard }, initialWorkingMode: WorkingMode.Standard);

            throw new ArgumentException("Unhandled target type found.", "Target type");
        }

        public void ApplyAdvancedTarget(Object target)
        {
            // The cast throws for any other type; the tick handler only passes targets that
            // SetTarget accepted, which are exactly DefaultPrismAdvancedTarget here.
            var targetState = (DefaultPrismAdvancedTarget)target;
            targetState.SetState(TargetState.Valid);
            OnTargetChanged(targetState);
        }

        private void OnTimerTicks(Object sender, EventArgs e)
        {
            if (this.currentTarget is IPrismAdvancedTarget prismAdvancedTarget &&
                (this.currentTarget as IPrismAdvancedTarget).WorkingMode.Equals(WorkingMode.Standard))
            {
                if ((this.currentTarget as IPrismAdvancedTarget).State == TargetState.Invalid)
                {
                    // After three poll ticks, the simulated tracking position will be reached.
                    ++this.tickCount;

                    if (this.tickCount == 3)
                        // Set the target to HMI valid.
                        this.ApplyAdvancedTarget(this.currentTarget);
                }
            }
        }

        private Boolean IsSupportedTarget(ITarget target)
        {
            // Matches exact runtime types, so subclasses of these targets are rejected.
            if (target.GetType() != typeof(DefaultDirectReflexTarget) &&
                target.GetType() != typeof(DefaultPrismTarget) &&
                target.GetType() != typeof(DefaultPrismAdvancedTarget))
            {
                return false;
            }

            return true;
        }
    }
}
