/*
 * Holds a measurement speed mode and limits assignments to the modes this class reports as
 * supported. ListSupportedMeasurementModes yields Normal, then Fast, and the Mode setter checks
 * each value against that sequence. Until Mode is first set, the getter returns the enum's default
 * value, which was never checked.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec.Interfaces.TotalStation.Observations;


namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Observations
{
    /// <summary>
    /// Speed measurement parameter.
    /// </summary>
    public class MeasurementParameterSpeed : Brasatec.Interfaces.TotalStation.Observations.IMeasurementParameterMode
    {
        #region Fields
        /// <summary>
        /// Measurement speed.
        /// </summary>
        private MeasurementMode _mode;
        #endregion
        
        #region Properties
        /// <inheritdoc />
        public MeasurementParameterType Type
        {
            get { return MeasurementParameterType.MeasurementParameterSpeed; }
        }

        /// <inheritdoc />
        public IEnumerable<MeasurementMode> ListSupportedMeasurementModes()
        {
            yield return MeasurementMode.Normal;
            yield return MeasurementMode.Fast;
        }

        /// <inheritdoc />
        public virtual MeasurementMode Mode
        {
            get { return _mode; }
            set
            {
                // Runs the iterator again on every set. For example, Fast matches on the second
                // yielded item, while any other mode throws and leaves the stored mode unchanged.
                if (ListSupportedMeasurementModes().Contains(value) == false)
                {
                    throw new ArgumentException("Speed is not supported.", nameof(value));
                }
                _mode = value;
            }
        }
        #endregion
    }
}
