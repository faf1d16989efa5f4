using System;
using System.Collections.Generic;
using System.Linq;

namespace Brimeto.Brasatec.Interfaces.Calibration
{
    /// <summary>
    /// One calibration procedure: its steps, parameters and requirements. The TotalStation, Vision
    /// and Gnss assemblies derive the concrete procedures from it.
    /// </summary>
    public abstract class CalibrationContainer
    {
        public abstract CalibrationType Type { get; }

        public abstract IEnumerable<ICalibrationStep> Steps { get; }

        /// <summary>
        /// Raised when the procedure moves to another step.
        /// </summary>
        public virtual event EventHandler<CalibrationStepChangedEventArgs> CalibrationStepChanged;

        public abstract IEnumerable<CalibrationParameterType> ListSupportedParameterTypes();

        /// <summary>
        /// Whether the procedure takes a parameter of the given type (one of ListSupportedParameterTypes).
        /// </summary>
        public virtual bool IsSupported(CalibrationParameterType type)
        {
            return ListSupportedParameterTypes().Contains(type);
        }

        public abstract ICalibrationParameter CreateParameter(CalibrationParameterType type);

        public abstract IEnumerable<CalibrationRequirementType> ListSupportedCalibrationRequirementTypes();

        public abstract ICalibrationRequirement GetCalibrationRequirement(CalibrationRequirementType type);

        public abstract ICalibrationRequirement GetCalibrationRequirement(CalibrationRequirementType type, IEnumerable<ICalibrationParameter> parameters);

        /// <summary>
        /// Runs the whole procedure and returns when it ends. A procedure that is run step by step
        /// through Steps does not override it.
        /// </summary>
        public virtual void RunCalibrationBlocking(IEnumerable<ICalibrationParameter> parameters)
        {
            throw new NotSupportedException(string.Format("{0} is run through its steps.", Type));
        }

        public abstract void EndRunCalibration(IAsyncResult asyncResult);

        /// <summary>
        /// Raises CalibrationStepChanged for the step that now runs; a CalibrationRunner calls it.
        /// </summary>
        protected void OnCalibrationStepChanged(ICalibrationStep step)
        {
            var handler = CalibrationStepChanged;
            if (handler != null) handler(this, new CalibrationStepChangedEventArgs(step));
        }
    }
}
