using System;
using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec.Interfaces.Calibration;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Calibration
{
    /// <summary>
    /// Base for calibration interfaces. Derived classes supply the calibration sets, and this class
    /// handles lookup and change notification for the active type.
    /// </summary>
    public abstract class BrasatecCalibrationBase : IBrasatecCalibration
    {
        /// <summary>
        /// Starts at None, so the first assignment of any other type raises
        /// ActiveCalibrationTypeChanged.
        /// </summary>
        private CalibrationType activeType = CalibrationType.None;
        /// <summary>
        /// Every query below enumerates this again, so an implementation that builds the sequence
        /// lazily rebuilds it on each call.
        /// </summary>
        protected abstract IEnumerable<CalibrationContainer> Calibrations { get; }

        /// <summary>
        /// Event triggered when active calibration set changes
        /// </summary>
        public virtual event EventHandler<CalibrationTypeEventArgs> ActiveCalibrationTypeChanged;

        /// <summary>
        /// Type of current active calibration 
        /// </summary>
        public virtual CalibrationType ActiveCalibrationType
        {
            get { return activeType; }
            set
            {
                // Assigning the current value again raises no event.
                if (value != activeType)
                {
                    // The field is updated before the event fires, so handlers that read
                    // ActiveCalibrationType see the new value.
                    activeType = value;
                    OnActiveCalibrationTypeChanged(activeType);
                }
            }
        }

        #region Get calibration

        /// <summary>
        /// Returns whether or not a calibration with the given type is present in the current context/configuration.
        /// </summary>
        /// <returns>
        /// True or false dependend on the availability of the calibration in the current context/configuration.
        /// </returns>
        public virtual bool HasCalibration(CalibrationType calibrationType)
        {
            return Calibrations.Any(c => c.Type == calibrationType);
        }

        /// <summary>
        /// Gets a container object which describes a specific calibration set. 
        /// </summary>
        /// <returns>
        /// Calibration container for specified calibration type (uknown object of container base type!). 
        /// </returns>
        public virtual CalibrationContainer GetCalibration(CalibrationType calibrationType)
        {
            // Returns null when no container has this type. If types repeat, the first match wins.
            return Calibrations.FirstOrDefault(c => c.Type == calibrationType);
        }

        /// <summary>
        /// Gets a list of supported/available calibration sets 
        /// </summary>
        /// <returns>
        /// Collection with supported calibration types
        /// </returns>
        public virtual IEnumerable<CalibrationType> ListSupportedCalibrationsTypes()
        {
            // The result is deferred and reflects Calibrations at the time it is enumerated, not
            // at the time of the call.
            return Calibrations.Select(calibrationContainer => calibrationContainer.Type);
        }

        /// <summary>
        /// Gets a container object which describes a specific calibration set. 
        /// </summary>
        /// <returns>
        /// Calibration container for specified calibration type (generic container object!). 
        /// </returns>
        public virtual TCalibrationContainer GetCalibration<TCalibrationContainer>(CalibrationType<TCalibrationContainer> calibrationType) where TCalibrationContainer : CalibrationContainer
        {
            // The explicit cast throws InvalidCastException if the matching container is not a
            // TCalibrationContainer, and returns null when none matches.
            return (TCalibrationContainer)Calibrations.FirstOrDefault(c => c.Type == calibrationType);
        }

        #endregion

        #region IBrasatecInterface

        public InterfaceType InterfaceType { get { return InterfaceType.Calibration; } }

        #endregion

        #region Events

        protected virtual void OnActiveCalibrationTypeChanged(CalibrationType activeType)
        {
            // Copying the delegate to a local first means a handler that unsubscribes between the
            // check and the call cannot cause a NullReferenceException.
            var changedEvent = ActiveCalibrationTypeChanged;
            if (changedEvent != null)
                changedEvent(this, new CalibrationTypeEventArgs(activeType));
        }

        #endregion
    }
}
