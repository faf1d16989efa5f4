using System;

namespace Brimeto.Brasatec.Interfaces.WifiConfiguration
{
    /// <summary>
    /// Names one Wi-Fi parameter. Two instances are equal when they have the same name and the same
    /// type.
    /// </summary>
    public class WifiParameterType : IEquatable<WifiParameterType>
    {
        private readonly string name;

        public static readonly WifiParameterType<IWifiParameterSSID> SSID = new WifiParameterType<IWifiParameterSSID>("SSID");
        public static readonly WifiParameterType<IWifiParameterChannel> Channel = new WifiParameterType<IWifiParameterChannel>("Channel");
        public static readonly WifiParameterType<IWifiParameterEncryption> Encryption = new WifiParameterType<IWifiParameterEncryption>("Encryption");
        public static readonly WifiParameterType<IWifiParameterRestrictions> Restrictions = new WifiParameterType<IWifiParameterRestrictions>("Restrictions");

        protected WifiParameterType(string name)
        {
            if (name == null)
                throw new ArgumentNullException("name");
            this.name = name;
        }

        public string Name
        {
            get { return name; }
        }

        /// <summary>
        /// The interface this type stands for.
        /// </summary>
        public virtual Type Type
        {
            get { return null; }
        }

        public bool Equals(WifiParameterType other)
        {
            if (ReferenceEquals(other, null))
                return false;
            return name == other.name && Type == other.Type;
        }

        public override bool Equals(object obj)
        {
            return Equals(obj as WifiParameterType);
        }

        public override int GetHashCode()
        {
            return name.GetHashCode();
        }

        public override string ToString()
        {
            return name;
        }
    }

    /// <summary>
    /// A WifiParameterType bound to the interface T.
    /// </summary>
    public class WifiParameterType<T> : WifiParameterType where T : IWifiParameter
    {
        public WifiParameterType(string name) : base(name)
        {
        }

        public override Type Type
        {
            get { return typeof(T); }
        }
    }
}
