namespace Alrinor.Sdk.Common.Internal.ParsersConstants
{
    /// <summary>
    /// Keys of a WiFi device's battery answer: voltage and charge level.
    /// </summary>
    internal class Battery
    {
        public string Voltage = "55";
        public string Status = "56";
    }

    /// <summary>
    /// Keys of a WiFi device's temperature answer.
    /// </summary>
    internal class Temperature
    {
        public string Temperature51 = "51";
        public string Temperature52 = "52";
        public string Temperature53 = "53";
        public string Temperature54 = "54";
    }

    /// <summary>
    /// Keys of a WiFi device's information answer.
    /// </summary>
    internal class DeviceInfo
    {
        public string Ip = "1";
        public string SerialNumber = "12";
        public string DeviceType = "13";
        public string SoftwareName = "16";
        public string SoftwareVersion = "17";
        public string EquipmentNumber = "19";
        public string MacAddress = "99";
        public string WifiModuleVersion = "100";
        public string WifiChannelNumber = "102";
        public string WifiFrequency = "103";
        public string WifiEssId = "105";
        public string UserVind = "1033";
        public string SensitiveMode = "2100";
        public string UserCamLasX = "3012";
        public string UserCamLasY = "3013";
    }

    /// <summary>
    /// Keys of a WiFi device's measurement answer.
    /// </summary>
    internal class Measurement
    {
        public string Horizontal = "21";
        public string Vertical = "22";
        public string HorizontalNotCorrected = "23";
        public string VerticalNotCorrected = "24";
        public string Distance = "31";
        public string Ihz = "70";
        public string Len = "71";
        public string Cross = "72";
        public string State = "75";
        public string XCh = "210";
        public string YCh = "211";
    }
}
