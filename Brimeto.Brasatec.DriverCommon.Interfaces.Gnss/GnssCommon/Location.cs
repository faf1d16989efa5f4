namespace Brimeto.Brasatec.GnssCommon
{
    using System;

    /// <summary>
    /// Conversions of geographic locations for GNSS messages.
    /// </summary>
    public static class Location
    {
        /// <summary>
        /// Converts a latitude or longitude in radians, as the SDK's coordinates hold them, to the
        /// NMEA form degrees * 100 + minutes (ddmm.mmmm / dddmm.mmmm); the sign is kept.
        /// </summary>
        /// <param name="latLon">Latitude or longitude in radians.</param>
        public static double GetCoordinateLocationFromLatLon(double latLon)
        {
            double absolute = Math.Abs(latLon) * 180.0 / Math.PI;
            double degrees = Math.Floor(absolute);
            double minutes = (absolute - degrees) * 60.0;
            return Math.Sign(latLon) * (degrees * 100.0 + minutes);
        }
    }
}
