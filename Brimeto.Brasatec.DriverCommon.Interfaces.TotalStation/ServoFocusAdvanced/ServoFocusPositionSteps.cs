using System;
using Brimeto.Brasatec.Interfaces.TotalStation.ServoFocusAdvanced;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.ServoFocusAdvanced
{
    /// <summary>
    /// Class for a ServoFocusAdvancedPositionSteps parameter.
    /// See <see cref="IServoFocusAdvancedParameterPositionSteps" />
    /// </summary>
    public class ServoFocusPositionSteps : IServoFocusAdvancedParameterPositionSteps
    {
        private int positionSteps;
        private int minimumPositionSteps;
        private int maximumPositionSteps;

        /// <summary>
        /// Constructor to set the reference parameter, minimum and maximum value.
        /// </summary>
        public ServoFocusPositionSteps(int positionSteps, int min, int max)
        {
            // The initial value is stored straight into the field, bypassing the range check in
            // PositionSteps, so a value outside min..max is accepted here and only later
            // assignments are validated.
            this.positionSteps = positionSteps;
            // Minimum and maximum are never compared, so min greater than max makes every later
            // assignment throw.
            MinimumPositionSteps = min;
            MaximumPositionSteps = max;
        }

        /// <summary>
        /// Type of the parameter.
        /// See <see cref="IServoFocusAdvancedParameter"/>
        /// </summary>
        public ServoFocusParameterType Type
        {
            get
            {
                return ServoFocusParameterType.PositionSteps;
            }
        }

        /// <summary>
        /// The position steps.
        /// </summary>
        public virtual int PositionSteps
        {
            get
            {
                return this.positionSteps;
            }
            set
            {
                // The maximum is checked before the minimum, so with an inverted range the "bigger
                // than maximum" message is the one reported.
                if (value > MaximumPositionSteps)
                {
                    throw new ArgumentOutOfRangeException("value", string.Format("Value ({0}) must not be bigger than maximum ({1}).", value, MaximumPositionSteps));
                }

                if (value < MinimumPositionSteps)
                {
                    throw new ArgumentOutOfRangeException("value", string.Format("Value ({0}) must not be smaller than minimum ({1}).", value, MinimumPositionSteps));
                }

                // Both bounds are inclusive: with min 0 and max 100, 0 and 100 are stored while
                // 101 throws.
                this.positionSteps = value;
            }
        }

        /// <summary>
        /// Minimum value for the position steps.
        /// </summary>
        public int MinimumPositionSteps
        {
            get
            {
                return this.minimumPositionSteps;
            }

            // Bounds are fixed at construction, which keeps the range used by the setter stable
            // for the object's lifetime.
            private set
            {
                this.minimumPositionSteps = value;
            }
        }

        /// <summary>
        /// Maximum value for the position steps.
        /// </summary>
        public int MaximumPositionSteps
        {
            get
            {
                return this.maximumPositionSteps;
            }

            private set
            {
                this.maximumPositionSteps = value;
            }
        }
    }
}
