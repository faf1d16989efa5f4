namespace Brimeto.Brasatec.Interfaces.StatusLight
{
    public enum StatusLightType
    {
        Battery = 0,
        BlueLED = 1,
        BluetoothConnection = 2,
        GreenLED = 3,
        MotorStatusLight = 4,
        RedLED = 5,
        Tooltilt = 6,
        WhiteLED = 7,
    }
}
