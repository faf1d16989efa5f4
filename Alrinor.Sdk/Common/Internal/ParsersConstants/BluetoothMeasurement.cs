namespace Alrinor.Sdk.Common.Internal.ParsersConstants
{
    /// <summary>
    /// Characteristics of a Bluetooth DISTO measurement.
    /// </summary>
    internal class BluetoothMeasurement
    {
        public string Distance = "DS_DISTANCE";
        public string DistanceUnit = "DS_DISTANCE_UNIT";
        public string Inclination = "DS_INCLINATION";
        public string InclinationUnit = "DS_INCLINATION_UNIT";
        public string Direction = "DS_DIRECTION";
        public string DirectionUnit = "DS_DIRECTION_UNIT";
    }
}
