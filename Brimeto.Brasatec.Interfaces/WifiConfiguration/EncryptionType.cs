namespace Brimeto.Brasatec.Interfaces.WifiConfiguration
{
    public enum EncryptionType
    {
        EncryptionType_None = 0,
        EncryptionType_Wep = 1,
        EncryptionType_Wpa = 2,

        // Other spellings callers use; each has the value of the member it stands for.
        None = EncryptionType_None,
        Wep = EncryptionType_Wep,
        Wpa2 = EncryptionType_Wpa,
    }
}
