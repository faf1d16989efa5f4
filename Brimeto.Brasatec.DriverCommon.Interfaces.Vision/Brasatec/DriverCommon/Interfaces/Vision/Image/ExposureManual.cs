using System;
using System.Runtime.InteropServices;
using Brimeto.Brasatec.Interfaces.Vision.Image;
#if INTEROP_COM_VISIBLE
using System.Runtime.InteropServices;
#endif

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Vision.Image
{
    /// <summary>
    /// Represents manual camera exposure settings in a format accepted by the driver core.
    /// </summary>
#if INTEROP_COM_VISIBLE
    [ComVisible(true)]
#endif
    [Serializable]
    public class ExposureManual : IExposureManual
    {
        private double _milliseconds;

        /// <summary>
        /// Creates an ExposureManual instance.
        /// </summary>
        /// <param name="minExposureMilliseconds">The minimum exposure (shutter) time.</param>
        /// <param name="maxExposureMilliseconds">The maximum exposure (shutter) time.</param>
        /// <param name="defaultMilliSeconds">The default exposure (shutter) time.</param>
        public ExposureManual(double defaultMilliSeconds, double minExposureMilliseconds, double maxExposureMilliseconds)
        {
            MaxExposureMilliseconds = maxExposureMilliseconds;
            MinExposureMilliseconds = minExposureMilliseconds;
            _milliseconds = defaultMilliSeconds;
        }

        /// Returns <see cref="Image.ExposureType.Manual"/>.
        public ExposureType ExposureType { get { return ExposureType.Manual; } }

        /// The minimum exposure (shutter) time.
        public double MinExposureMilliseconds { get; private set; }

        /// The maximum exposure (shutter) time.
        public double MaxExposureMilliseconds { get; private set; }

        /// The exposure (shutter) time.
        public double Milliseconds
        {
            get { return _milliseconds; }
            set
            {
                if (value < MinExposureMilliseconds)
                    throw new ArgumentOutOfRangeException(@"value", @"Milliseconds must not be smaller than min exposure milliseconds.");

                if (value > MaxExposureMilliseconds)
                    throw new ArgumentOutOfRangeException(@"value", @"Milliseconds must not be bigger than max exposure milli seconds.");

                _milliseconds = value;
            }
        }
    }
}
