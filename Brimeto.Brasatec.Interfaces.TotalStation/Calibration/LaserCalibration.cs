/*
 * Describes a laser calibration as seven step slots of manual, automatic and result kinds, which a
 * concrete subclass fills through the protected setters. The class holds no logic of its own. The
 * Step1 to Step7 numbering in the names is the only sequence it states, and nothing here checks
 * that a slot has been set.
 */
using Brimeto.Brasatec.Interfaces.Calibration;

namespace Brimeto.Brasatec.Interfaces.TotalStation.Calibration
{
    /// <summary>
    /// Calibrates the laser of the instrument.
    /// </summary>
    public abstract class LaserCalibration : CalibrationContainer
    {
        /// <summary>
        /// Each field stays null until a derived class assigns it through the matching property.
        /// </summary>
        private ICalibrationStepManual step1AimToTarget;
        private ICalibrationStepAutomatic step2MeasureOnFace1;
        private ICalibrationStepAutomatic step3ChangeFace;
        private ICalibrationStepManual step4AimToTarget;
        private ICalibrationStepAutomatic step5MeasureOnFace2;
        private ICalibrationStepResult step6Result;
        private ICalibrationStepAutomatic step7ApplyResults;

        /// <summary>
        /// Every subclass reports the same calibration type, since the getter cannot be overridden
        /// further without a new override.
        /// </summary>
        public override CalibrationType Type
        {
            get { return CalibrationTypeTotalStation.LaserCalibration; }
        }

        /// <summary>
        /// Callers can read a step to drive it, but only subclasses can replace it.
        /// </summary>
        public ICalibrationStepManual Step1AimToTarget
        {
            get { return step1AimToTarget; }
            protected set { step1AimToTarget = value; }
        }

        public ICalibrationStepAutomatic Step2MeasureOnFace1
        {
            get { return step2MeasureOnFace1; }
            protected set { step2MeasureOnFace1 = value; }
        }

        public ICalibrationStepAutomatic Step3ChangeFace
        {
            get { return step3ChangeFace; }
            protected set { step3ChangeFace = value; }
        }

        public ICalibrationStepManual Step4AimToTarget
        {
            get { return step4AimToTarget; }
            protected set { step4AimToTarget = value; }
        }

        public ICalibrationStepAutomatic Step5MeasureOnFace2
        {
            get { return step5MeasureOnFace2; }
            protected set { step5MeasureOnFace2 = value; }
        }

        /// <summary>
        /// This is the only slot of result kind; it sits between the second measurement and
        /// applying the results.
        /// </summary>
        public ICalibrationStepResult Step6Result
        {
            get { return step6Result; }
            protected set { step6Result = value; }
        }

        public ICalibrationStepAutomatic Step7ApplyResults
        {
            get { return step7ApplyResults; }
            protected set { step7ApplyResults = value; }
        }
    }
}
