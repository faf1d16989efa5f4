using System;

namespace Brimeto.Brasatec.Driver.SXSeries
{
    static internal partial class Helper
    {
        /// <summary>
        /// Brings an angle in radians into [0, 2PI) in place.
        /// </summary>
        public static void NormalizeRadianAngle(ref double angle)
        {
            angle = CorrectedRadianAngle(angle);
        }
    }
}
