/*
 * A calibration step of type Manual that carries a ManualAction description and, optionally, a
 * caller-supplied action that receives the step's parameters when the step runs.
 */
using System;
using System.Collections.Generic;
using Brimeto.Brasatec.Interfaces.Calibration;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Calibration
{
    public class CalibrationStepManual : CalibrationStep, ICalibrationStepManual
    {
        private readonly Action<IEnumerable<ICalibrationParameter>> action;
        private ManualAction manualAction;

        public CalibrationStepManual(ManualAction manualAction)
            : base(CalibrationStepType.Manual)
        {
            // A no-op default, so RunAction can invoke the action without a null check when no
            // action is given.
            action = parameters => { };
            ManualAction = manualAction;
        }

        public CalibrationStepManual(ManualAction manualAction, Action<IEnumerable<ICalibrationParameter>> action)
            : base(CalibrationStepType.Manual)
        {
            this.action = parameters => { };
            ManualAction = manualAction;
            this.action = action;
        }

        protected override void RunAction(IEnumerable<ICalibrationParameter> parameters)
        {
            action(parameters);
        }

        /// <summary>
        /// Left empty because a manual step has nothing to gather before its action runs.
        /// </summary>
        protected override void Prepare(IEnumerable<ICalibrationParameter> parameters)
        {
        }

        public ManualAction ManualAction
        {
            get { return manualAction; }
            // The setter is private, so the ManualAction set during construction stays fixed.
            private set { manualAction = value; }
        }
    }
}
