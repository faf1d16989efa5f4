using System;
using Brimeto.Brasatec.Interfaces.TotalStation.Observations;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Observations
{
    /// <summary>
    /// Edmtimeout measurement parameter.
    /// </summary>
    public class MeasurementParameterEdmTimeout : Brasatec.Interfaces.TotalStation.Observations.IMeasurementParameterEdmTimeout
    {
        #region Fields
        /// <summary>
        /// Edmtimeout in seconds. 
        /// </summary>
        private int _edmTimeout;

        /// <summary>
        /// Minimum edm timeout limit in seconds. 
        /// </summary>
        private int _edmTimeoutMinLimit;

        /// <summary>
        /// Maximum edm timeout limit in seconds.
        /// </summary>
        private int _edmTimeoutMaxLimit;
        #endregion

        #region Constructors and destructor
        /// <summary>
        /// Initializes class instance of <see cref="MeasurementParameterEdmTimeout"/>
        /// </summary>
        /// <param name="edmTimeout">Edm timeout in seconds.</param>
        /// <param name="edmTimeoutMinLimit">Minimum edm timeout limit in seconds.</param> 
        /// <param name="edmTimeoutMaxLimit">Maximum edm timeout limit in seconds.</param> 
        public MeasurementParameterEdmTimeout(int edmTimeout, int edmTimeoutMinLimit, int edmTimeoutMaxLimit)
        {
            // The limits are stored before the value because the setter checks against them, but
            // the constructor writes the field directly, so the initial timeout is not
            // range-checked and may lie outside the limits.
            EdmTimeoutMinLimit = edmTimeoutMinLimit;
            EdmTimeoutMaxLimit = edmTimeoutMaxLimit;
            _edmTimeout = edmTimeout;
        }

        #endregion

        #region Properties
        /// <inheritdoc />
        public MeasurementParameterType Type
        {
            get { return MeasurementParameterType.MeasurementParameterEdmTimeout; }
        }

        /// <inheritdoc />
        public virtual int EdmTimeout
        {
            // The getter returns whatever was last stored, including an unchecked value from the
            // constructor.
            get { return _edmTimeout; }
            set
            {
                // Both bounds are inclusive: a value equal to the maximum or minimum is accepted.
                // If min exceeds max, every value throws.
                if (value > EdmTimeoutMaxLimit)
                {
                    throw new ArgumentOutOfRangeException(nameof(MeasurementParameterEdmTimeout), string.Format("Edm timeout ({0} m) must not be bigger than Edm timeout maximum ({1} m).", value, EdmTimeoutMaxLimit));
                }

                if (value < EdmTimeoutMinLimit)
                {
                    throw new ArgumentOutOfRangeException(nameof(MeasurementParameterEdmTimeout), string.Format("Edm timeout ({0} m) must not be smaller than Edm timeout minimum ({1} m).", value, EdmTimeoutMinLimit));
                }

                // Reached only when the value is within the limits; a rejected value leaves the
                // previous timeout unchanged.
                _edmTimeout = value;
            }
        }

        /// <inheritdoc />
        public int EdmTimeoutMinLimit
        {
            get { return _edmTimeoutMinLimit; }
            // Limits are fixed after construction, so the valid range cannot move under an already
            // stored timeout.
            private set { _edmTimeoutMinLimit = value; }
        }

        /// <inheritdoc />
        public int EdmTimeoutMaxLimit
        {
            get { return _edmTimeoutMaxLimit; }
            private set { _edmTimeoutMaxLimit = value; }
        }
        #endregion
    }
}
