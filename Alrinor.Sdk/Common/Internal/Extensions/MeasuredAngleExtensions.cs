namespace Alrinor.Sdk.Common.Internal.Extensions
{
    using System;
    using Public.Enums;

    /// <summary>
    /// Devices send angles in radians; these give them in the unit the device shows.
    /// </summary>
    internal static class MeasuredAngleExtensions
    {
        internal static double ConvertRadianTo(double radians, AngleUnitEnum unit)
        {
            var degrees = radians * 180.0 / Math.PI;
            switch (unit)
            {
                case AngleUnitEnum.DegPm180:
                    // -180 < angle <= 180
                    degrees = degrees % 360.0;
                    if (degrees > 180.0)
                    {
                        degrees -= 360.0;
                    }
                    else if (degrees <= -180.0)
                    {
                        degrees += 360.0;
                    }
                    return degrees;
                case AngleUnitEnum.Deg360:
                    // 0 <= angle < 360
                    degrees = degrees % 360.0;
                    return degrees < 0 ? degrees + 360.0 : degrees;
                case AngleUnitEnum.Percent:
                    return Math.Tan(radians) * 100.0;
                case AngleUnitEnum.MmM:
                    return Math.Tan(radians) * 1000.0;
                case AngleUnitEnum.InFt:
                    return Math.Tan(radians) * 12.0;
                case AngleUnitEnum.RadianDefault:
                    return radians;
                default:
                    // DegPm90 and DegD5: degrees as measured.
                    return degrees;
            }
        }
    }
}
