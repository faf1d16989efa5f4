namespace Brimeto.Brasatec.Interfaces.Vision.Image
{
    public enum WhiteBalanceType
    {
        Automatic = 0,
        Clear = 1,
        Cloudy = 2,
        Daylight = 3,
        LightBulb = 4,
        Neon = 5,
        SemiCloud = 6,

        // Other spellings callers use; each has the value of the member it stands for.
        Auto = Automatic,
        Cloud = Cloudy,
        WBT_Automatic = Automatic,
        WBT_Cloudy = Cloudy,
        WBT_Daylight = Daylight,
        WBT_LightBulb = LightBulb,
        WBT_Neon = Neon,
    }
}
