using System;
using System.Collections.Generic;
using System.Linq;

namespace Brimeto.Brasatec.Interfaces.WifiConfiguration
{
    public interface IWifiParameterEncryption : IWifiParameter
    {
        Brimeto.Brasatec.Interfaces.WifiConfiguration.EncryptionType Encryption { get; set; }

        bool IsFactoryKey { get; }

        string Key { get; set; }

        bool IsSupported(Brimeto.Brasatec.Interfaces.WifiConfiguration.EncryptionType encryption);

        IEnumerable<Brimeto.Brasatec.Interfaces.WifiConfiguration.EncryptionType> ListSupportedEncryptions();
    }
}
