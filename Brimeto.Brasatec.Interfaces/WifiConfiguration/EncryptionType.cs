namespace Brimeto.Brasatec.Interfaces.WifiConfiguration
{
    public enum EncryptionType
    {
        EncryptionType_None = 0,
        EncryptionType_Wep = 1,
        EncryptionType_Wpa = 2,
    }
}
