/*
 * Holds a brightness value that must stay within a minimum and a maximum fixed at construction. It
 * reports itself as the Brightness capture parameter.
 */
using Brimeto.Brasatec.Interfaces.Vision.CaptureParameter;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Vision
{
    public class CaptureParameterBrightness : ICaptureParameterBrightness
    {
        /// <summary>
        /// The default goes straight into the field and skips the setter's range checks. A default
        /// outside min and max is therefore accepted here, and nothing checks that min is not
        /// greater than max.
        /// </summary>
        public CaptureParameterBrightness(int minBrightness, int maxBrightness, int defaultBrightness)
        {
            MinBrightness = minBrightness;
            MaxBrightness = maxBrightness;
            _brightness = defaultBrightness;
        }
        #region ICaptureParameter

        public CaptureParameterType Type
        {
            get { return CaptureParameterType.Brightness; }
        }

        #endregion
        #region ICaptureParameterBrightness

        public int MinBrightness { get; private set; }
        public int MaxBrightness { get; private set; }
        public int Brightness
        {
            get { return _brightness;  }
            set
            {
                // Both bounds are inclusive. With min 0 and max 100, a value of 100 is stored, 101
                // throws and -1 throws, and the old value is kept.
                if (value < MinBrightness)
                    throw new System.ArgumentOutOfRangeException("value", "Brightness must not be smaller than min brightness.");
                if (value > MaxBrightness)
                    throw new System.ArgumentOutOfRangeException("value", "Brightness must not be greater than max brightness.");
                _brightness = value;
            }
        }

        #endregion

        #region private members

        int _brightness;

        #endregion
    }
}
