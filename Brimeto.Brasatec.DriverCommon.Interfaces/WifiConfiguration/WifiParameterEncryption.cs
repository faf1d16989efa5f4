/*
 * Holds one encryption setting: the chosen encryption type, its key, a flag for whether the key is
 * the factory key, and the set of encryption types given at construction. The supported set and
 * the factory flag are fixed by the constructor. Encryption and Key can be replaced at any time.
 * Setting Encryption does not consult IsSupported, so callers that need the check must call it
 * themselves.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec.Interfaces.WifiConfiguration;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.WifiConfiguration
{
    /// <summary>
    /// <inheritdoc cref="IWifiParameterEncryption"/>
    /// </summary>
    public class WifiParameterEncryption : IWifiParameterEncryption
    {
        /// <summary>
        /// Kept as the exact object passed in. ListSupportedEncryptions returns that same object,
        /// and IsSupported enumerates it on every call, so later changes to the caller's collection
        /// show up here.
        /// </summary>
        readonly IEnumerable<Brimeto.Brasatec.Interfaces.WifiConfiguration.EncryptionType> _supportedEncryptionTypes;
        Brimeto.Brasatec.Interfaces.WifiConfiguration.EncryptionType _encryption;
        string _key;
        bool _isFactoryKey;

        /// <summary>
        /// Create a new WifiParameterEncryption instance.
        /// </summary>
        /// <param name="supportedEncryptionTypes">List of supported encryption values.</param>
        /// <param name="encryption"><see cref="Encryption"/></param>
        /// <param name="key"><see cref="Key"/></param>
        /// <param name="isFactoryKey"><see cref="IsFactoryKey"/></param>
        public WifiParameterEncryption(IEnumerable<Brimeto.Brasatec.Interfaces.WifiConfiguration.EncryptionType> supportedEncryptionTypes, Brimeto.Brasatec.Interfaces.WifiConfiguration.EncryptionType encryption, string key, bool isFactoryKey)
        {
            _supportedEncryptionTypes = supportedEncryptionTypes;
            // These assignments go through the property setters, which store values without any
            // checks. An encryption type outside the supported set, or a null key, is accepted as
            // given.
            Encryption = encryption;
            Key = key;
            IsFactoryKey = isFactoryKey;
        }

        /// <inheritdoc cref="IWifiParameterEncryption.Type"/>
        public WifiParameterType Type { get { return WifiParameterType.Encryption; } }

        /// <inheritdoc cref="IWifiParameterEncryption.ListSupportedEncryptions"/>
        public IEnumerable<Brimeto.Brasatec.Interfaces.WifiConfiguration.EncryptionType> ListSupportedEncryptions() { return _supportedEncryptionTypes; }

        /// <inheritdoc cref="IWifiParameterEncryption.IsSupported"/>
        public bool IsSupported(Brimeto.Brasatec.Interfaces.WifiConfiguration.EncryptionType encryption)
        {
            // Enumerable.Contains compares with default equality, which for an enum compares the
            // underlying values. A null supported set throws ArgumentNullException.
            return _supportedEncryptionTypes.Contains(encryption);
        }

        /// <inheritdoc cref="IWifiParameterEncryption.Encryption"/>
        public Brimeto.Brasatec.Interfaces.WifiConfiguration.EncryptionType Encryption { get { return _encryption; } set { _encryption = value; } }
        /// <inheritdoc cref="IWifiParameterEncryption.Key"/>
        public string Key { get { return _key; } set { _key = value; } }
        /// <inheritdoc cref="IWifiParameterEncryption.IsFactoryKey"/>
        public bool IsFactoryKey { get { return _isFactoryKey; } private set { _isFactoryKey = value; } }
    }
}
