/*
 * Describes an auto-focus calibration as seven ordered steps: manual focus, a measurement on face
 * 1, a face change, a second manual focus, a measurement on face 2, a result step, and an
 * automatic step that applies the results. Subclasses supply the concrete steps through the
 * protected setters. This base only holds the steps and reports its type, so the order lives in
 * the step names and nothing here runs them.
 */
using Brimeto.Brasatec.Interfaces.Calibration;

namespace Brimeto.Brasatec.Interfaces.TotalStation.Calibration
{
    public abstract class AutoFocusCalibration : CalibrationContainer
    {
        private ICalibrationStepManual step1AdjustFocus;
        private ICalibrationStepAutomatic step2MeasureOnFace1;
        private ICalibrationStepAutomatic step3ChangeFace;
        private ICalibrationStepManual step4AdjustFocus;
        private ICalibrationStepAutomatic step5MeasureOnFace2;
        private ICalibrationStepResult step6Result;
        private ICalibrationStepAutomatic step7ApplyResults;

        /// <summary>
        /// Links the container to its entry in CalibrationTypeTotalStation, so code holding a
        /// CalibrationContainer can tell which calibration it is.
        /// </summary>
        public override CalibrationType Type
        {
            get { return CalibrationTypeTotalStation.AutoFocus; }
        }

        /// <summary>
        /// Each step field stays null until a subclass assigns it, so readers of these properties
        /// can get null before then.
        /// </summary>
        public ICalibrationStepManual Step1AdjustFocus
        {
            get { return step1AdjustFocus; }
            protected set { step1AdjustFocus = value; }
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

        public ICalibrationStepManual Step4AdjustFocus
        {
            get { return step4AdjustFocus; }
            protected set { step4AdjustFocus = value; }
        }

        public ICalibrationStepAutomatic Step5MeasureOnFace2
        {
            get { return step5MeasureOnFace2; }
            protected set { step5MeasureOnFace2 = value; }
        }

        public ICalibrationStepResult Step6Result
        {
            get { return step6Result; }
            protected set { step6Result = value; }
        }

        /// <summary>
        /// Numbered after Step6Result and typed as an automatic step, while the result step has its
        /// own ICalibrationStepResult type.
        /// </summary>
        public ICalibrationStepAutomatic Step7ApplyResults
        {
            get { return step7ApplyResults; }
            protected set { step7ApplyResults = value; }
        }
    }
}
