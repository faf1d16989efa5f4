/*
 * Converts angles between radians and a packed form that holds whole degrees times 100 plus
 * decimal minutes, in both directions.
 */
namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss
{
    static class GNSSRadianToDegreeMinuteExtensions
    {
        private const double factor = 180.0 / System.Math.PI;

        public static double ToDegreeMinuteSecond(this double radian)
        {
            radian *= factor;
            // Truncation keeps the whole degrees; 12.5 degrees gives 1200, plus 30 minutes, so
            // 1230.
            var degree = (int)radian * 100;
            var minute = (radian - (int)(radian)) * 60;
            return degree + minute;
        }

        public static double ToRadian(this double degreeMinuteSecond)
        {
            // Integer division splits 1230 into 12 degrees and 30 minutes.
            var degree = (int)degreeMinuteSecond / 100;
            var minutes = degreeMinuteSecond - degree * 100;
            return (degree + minutes / 60.0) / factor;
        }
    }
}
