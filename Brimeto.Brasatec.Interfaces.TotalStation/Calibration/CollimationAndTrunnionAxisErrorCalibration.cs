/*
 * Describes a two-part calibration: a manual measuring loop with its results, a manual step
 * leading into the next calibration, then a second measuring loop with its own results. Subclasses
 * set the five steps through protected setters, and Type reports
 * CalibrationTypeTotalStation.CollimationAndTrunnionAxisError.
 */
using Brimeto.Brasatec.Interfaces.Calibration;

namespace Brimeto.Brasatec.Interfaces.TotalStation.Calibration
{
    public abstract class CollimationAndTrunnionAxisErrorCalibration : CalibrationContainer
    {
        private ICalibrationStepManual step1MeasureLoop;
        private ICalibrationStepResult step2Results;
        private ICalibrationStepManual step3NextCalibration;
        private ICalibrationStepManual step4MeasureLoop;
        private ICalibrationStepResult step5Results;

        public override CalibrationType Type
        {
            get { return CalibrationTypeTotalStation.CollimationAndTrunnionAxisError; }
        }

        public ICalibrationStepManual Step1MeasureLoop
        {
            get { return step1MeasureLoop; }
            protected set { step1MeasureLoop = value; }
        }

        public ICalibrationStepResult Step2Results
        {
            get { return step2Results; }
            protected set { step2Results = value; }
        }

        /// <summary>
        /// A manual step that separates the two loop-and-result pairs, so the second loop starts
        /// only after this step.
        /// </summary>
        public ICalibrationStepManual Step3NextCalibration
        {
            get { return step3NextCalibration; }
            protected set { step3NextCalibration = value; }
        }

        public ICalibrationStepManual Step4MeasureLoop
        {
            get { return step4MeasureLoop; }
            protected set { step4MeasureLoop = value; }
        }

        public ICalibrationStepResult Step5Results
        {
            get { return step5Results; }
            protected set { step5Results = value; }
        }
    }
}
