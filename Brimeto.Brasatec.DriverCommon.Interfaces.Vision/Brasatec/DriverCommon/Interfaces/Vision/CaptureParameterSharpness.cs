/*
 * Holds a sharpness modifier that must stay between 0 and a maximum fixed at construction, both
 * ends inclusive. The SharpnessModifier setter rejects values outside that range with
 * ArgumentOutOfRangeException and otherwise stores them; the constructor fills the backing field
 * directly, so the starting value skips that check.
 */
using System;
using Brimeto.Brasatec.Interfaces.Vision.CaptureParameter;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Vision
{
    /// <summary>
    /// <see cref="ICaptureParameterSharpness"/> default implementation.
    /// </summary>
    public class CaptureParameterSharpness : ICaptureParameterSharpness
    #region                                                      Fields

    {
        /// <summary>
        /// Changed after construction only through the range-checked setter.
        /// </summary>
        private int m_SharpnessModifier;

        #endregion                                                   Fields

        #region                                                   Constructors

        /// <summary>
        /// Constructor CaptureParameterSharpness.
        /// </summary>
        /// <param name="maxSharpness">The highest possible sharpness value.</param>
        /// <param name="defaultSharpnessModifier">The initial sharpness modifier.</param>
        public CaptureParameterSharpness(int maxSharpness, int defaultSharpnessModifier)
        {
            // MaxSharpnessValue has a private setter and is assigned only here, so the upper bound
            // stays fixed for the object's lifetime.
            MaxSharpnessValue = maxSharpness;
            // Written to the field rather than the property, so a default below 0 or above the
            // maximum is kept as given.
            m_SharpnessModifier = defaultSharpnessModifier;
        }

        #endregion                                                Constructors

        #region                                                   Functions

        #endregion                                                Functions

        #region Implementation of ICaptureParameter

        /// <summary>
        /// Gets <see cref="CaptureParameterType.CaptureParameterSharpness"/>
        /// </summary>
        /// <returns><see cref="CaptureParameterType.CaptureParameterSharpness"/></returns>
        public CaptureParameterType Type
        {
            get { return CaptureParameterType.CaptureParameterSharpness; }
        }

        #endregion

        #region Implementation of ICaptureParameterSharpness

        /// <summary>
        /// Gets highest possible sharpness value.
        /// </summary>
        /// <returns>highest possible sharpness value</returns>
        public int MaxSharpnessValue { get; private set; }
        
        /// <summary>
        /// Gets or sets the sharpness modifier.
        /// </summary>
        /// <returns>Sharpness modifier.</returns>
        public int SharpnessModifier
        {
            get { return m_SharpnessModifier; }
            set
            {
                // Example: with a maximum of 10, values 0 through 10 are stored, -1 throws here
                // and 11 throws at the next check. A negative maximum makes every value throw.
                if(value < 0)
                {
                    throw new ArgumentOutOfRangeException("value", "Sharpness must not be smaller than 0.");
                }
                if(value > MaxSharpnessValue)
                {
                    throw new ArgumentOutOfRangeException("value", "Sharpness must not be greater than max contrast.");
                }
                m_SharpnessModifier = value;
            }
        }
        #endregion
    }
}
