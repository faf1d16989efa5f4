/*
 * Models a wireless network's settings (SSID, network type, encryption, authentication mode, key
 * text and key format) as a variable that can be compared and sent over a binary stream.
 * ToBinaryStream writes the six fields in declaration order. It writes the two strings through
 * their own ToBinaryStream and the four enums through CalrivoSerializeRoot.WriteEnum, and
 * ParseBinaryStream reads them back in that same order. Equals compares all six fields, and the ==
 * and != operators deal with null and same-reference cases before calling it. Category and
 * Func_InterfaceId return the same values as in Var_ChannelRange, while Variable_Id gives this
 * type its own id.
 */
using System;
using System.IO;

using Brimeto.Types;
using Brimeto.Types.Devices;
using Brimeto.Core.Variables;

namespace Brimeto.Core.WirelessNetworking
{
    [Variable]
    internal class Var_NetworkInfo: VariableType
    {
        /// <summary>
        /// The unique variable id for this type
        /// </summary>
        public new const ushort VariableId = 64769;

        #region Fields
        TStringW ssid;
        NetworkType netType;
        EncryptionType encryption;
        AuthenticationMode authentication;
        TStringW key;
        KeyPhraseType keyType;
        #endregion

        #region Properties
        public TStringW Ssid
        {
            get { return ssid; }
            set { ssid = value; }
        }
        public NetworkType NetType
        {
            get { return netType; }
            set { netType = value; }
        }
        public EncryptionType Encryption
        {
            get { return encryption; }
            set { encryption = value; }
        }
        public AuthenticationMode Authentication
        {
            get { return authentication; }
            set { authentication = value; }
        }
        public TStringW Key
        {
            get { return key; }
            set { key = value; }
        }
        public KeyPhraseType KeyType
        {
            get { return keyType; }
            set { keyType = value; }
        }
        #endregion

        #region Inherited Properties
        /// <summary>
        /// Returns the VariableId constant declared with new, so code that holds only a
        /// VariableType reference still sees 64769.
        /// </summary>
        public override ushort Variable_Id { get { return VariableId; } }
        public override ushort Category { get { return (ushort)VariableCategory.Connectivity; } }
        public override byte Func_InterfaceId { get { return 253; } }
        #endregion


        #region Constructors
        public Var_NetworkInfo()
        {
            ssid = new TStringW();
            netType = NetworkType.Invalid;
            encryption = EncryptionType.Invalid;
            authentication = AuthenticationMode.Invalid;
            key = new TStringW();
            // Unlike the other three enum fields, which start as Invalid, the key format starts as
            // Text.
            keyType = KeyPhraseType.Text;
        }
        /// <summary>
        /// Stores the arguments as given without null checks; a null ssid or key makes Equals and
        /// ToBinaryStream throw when they call into that field.
        /// </summary>
        public Var_NetworkInfo(TStringW ssid, NetworkType netType, EncryptionType encryption, AuthenticationMode authentication, TStringW key, KeyPhraseType keyType)
        {
            this.ssid = ssid;
            this.netType = netType;
            this.encryption = encryption;
            this.authentication = authentication;
            this.key = key;
            this.keyType = keyType;
        }
        #endregion


        /// <summary>
        /// A constant hash gives any two equal instances the same hash, whatever their field
        /// values.
        /// </summary>
        public override int GetHashCode()
        {
            return 0;
        }

        public override bool Equals(object obj)
        {
            if (obj == null)
                return false;
            // An object of any other type, including a subclass, is handed to the base class
            // Equals instead of being compared field by field.
            if (obj.GetType() != typeof(Var_NetworkInfo))
               return base.Equals(obj);

            Var_NetworkInfo obj2 = ((Var_NetworkInfo)(obj));

            // Fields are compared in declaration order and the first mismatch returns false; two
            // instances with the same SSID and network type but different encryption return false
            // at the third check.
            if (!ssid.Equals(obj2.ssid))
                return false;

            if (!netType.Equals(obj2.netType))
                return false;

            if (!encryption.Equals(obj2.encryption))
                return false;

            if (!authentication.Equals(obj2.authentication))
                return false;

            if (!key.Equals(obj2.key))
                return false;

            if (!keyType.Equals(obj2.keyType))
                return false;

            return true;
        }

        public static bool operator ==(Var_NetworkInfo a, Var_NetworkInfo b)
        {
            // If both are null, or both are same instance, return true.
            if (System.Object.ReferenceEquals(a, b))
            {
                return true;
            }

            // If one is null, but not both, return false.
            if (((object)a == null) || ((object)b == null))
            {
                return false;
            }

            // Reached only when both are non-null and distinct, so the instance Equals makes the
            // decision.
            return a.Equals(b);
        }

        public static bool operator !=(Var_NetworkInfo a, Var_NetworkInfo b)
        {
            // Defined through == so the two operators always give opposite answers.
            return !(a == b);
        }
        #region Serialization Methods
        /// <summary>
        /// Packs the data into the provided BinaryWriter
        /// </summary>
        /// <param name="writer">the BinaryWriter to use</param>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // The order ssid, netType, encryption, authentication, key, keyType is the wire
                // layout; moving one write without the matching read in ParseBinaryStream shifts
                // every later field.
                ssid.ToBinaryStream(writer);
                CalrivoSerializeRoot.WriteEnum<NetworkType>(netType,writer);
                CalrivoSerializeRoot.WriteEnum<EncryptionType>(encryption,writer);
                CalrivoSerializeRoot.WriteEnum<AuthenticationMode>(authentication,writer);
                key.ToBinaryStream(writer);
                CalrivoSerializeRoot.WriteEnum<KeyPhraseType>(keyType, writer);
            }
            catch (System.Exception e)
            {
                throw;
            }
        }

        /// <summary>
        /// Unpacks and parses data from the provided BinaryReader, when a variable is completed, the
        /// Parsed property should be set to the correct value.
        /// </summary>
        /// <param name="reader">the BinaryReader to use</param>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // Reads mirror the write order in ToBinaryStream field for field, because the
                // stream carries the values in that order.
                Globals.UnPack<TStringW>(reader, out ssid);
                netType = (NetworkType)(CalrivoSerializeRoot.ReadEnum<NetworkType>(reader));
                encryption = (EncryptionType)(CalrivoSerializeRoot.ReadEnum<EncryptionType>(reader));
                authentication = (AuthenticationMode)(CalrivoSerializeRoot.ReadEnum<AuthenticationMode>(reader));
                Globals.UnPack<TStringW>(reader, out key);
                keyType = (KeyPhraseType)(CalrivoSerializeRoot.ReadEnum<KeyPhraseType>(reader));
                // Set only after all six fields have been read without an exception.
                Parsed = ParsedStatus.Complete;
            }
            catch (System.Exception e)
            {
                // Marks the variable as failed before rethrowing; any field read before the error,
                // such as ssid or netType, may keep its new value.
                Parsed = ParsedStatus.Failed;
                throw;
            }

        }
        #endregion
    }
}
