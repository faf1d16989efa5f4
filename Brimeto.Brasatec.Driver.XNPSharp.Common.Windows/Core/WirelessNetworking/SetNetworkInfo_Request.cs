/*
 * Holds the settings for the SetNetworkInfo command, function 5 on interface 253 with a default
 * timeout of 2. They are a network name, network type, encryption, authentication and a key, with
 * the name and key as wide strings. It carries the same four fields as GetNetworkInfo_Response
 * plus the key. The class is marked Obsolete, so any use still compiles but with a warning.
 */
using System;
using System.ComponentModel;
using Brimeto.Types;
using Brimeto.Types.Devices;
namespace Brimeto.Core.WirelessNetworking
{
    [Brimeto.Types.Request()]
    [Obsolete()]
    internal partial class SetNetworkInfo_Request : Brimeto.Types.Devices.DeviceRequest<SetNetworkInfo_Request>
    {
        
        private Brimeto.Types.TStringW Ssid_value;

        private NetworkType NetType_value;

        private EncryptionType Encryption_value;

        private AuthenticationMode Authentication_value;

        /// <summary>
        /// The key is held as a wide string next to the SSID and has the same default, an empty
        /// TStringW.
        /// </summary>
        private Brimeto.Types.TStringW Key_value;

        public const byte Id = 5;
        
        public SetNetworkInfo_Request()
        {
            Ssid_value = new Brimeto.Types.TStringW();
            // NetType starts as the enum's zero value cast directly, while Encryption and
            // Authentication start at their named Invalid members. Whether zero equals
            // NetworkType.Invalid depends on that enum's definition.
            NetType_value = ((NetworkType)(0));
            Encryption_value = EncryptionType.Invalid;
            Authentication_value = AuthenticationMode.Invalid;
            Key_value = new Brimeto.Types.TStringW();
        }
        
        /// <summary>
        /// Stores all five values as passed, with no checks; the property setters likewise assign
        /// without checking.
        /// </summary>
        public SetNetworkInfo_Request(Brimeto.Types.TStringW ssid, NetworkType netType, EncryptionType encryption, AuthenticationMode authentication, Brimeto.Types.TStringW key)
        {
            this.Ssid_value = ssid;
            this.NetType_value = netType;
            this.Encryption_value = encryption;
            this.Authentication_value = authentication;
            this.Key_value = key;
        }
        
        public Brimeto.Types.TStringW Ssid
        {
            get
            {
                return this.Ssid_value;
            }
            set
            {
                this.Ssid_value = value;
            }
        }
        
        public NetworkType NetType
        {
            get
            {
                return this.NetType_value;
            }
            set
            {
                this.NetType_value = value;
            }
        }
        
        public EncryptionType Encryption
        {
            get
            {
                return this.Encryption_value;
            }
            set
            {
                this.Encryption_value = value;
            }
        }
        
        public AuthenticationMode Authentication
        {
            get
            {
                return this.Authentication_value;
            }
            set
            {
                this.Authentication_value = value;
            }
        }
        
        public Brimeto.Types.TStringW Key
        {
            get
            {
                return this.Key_value;
            }
            set
            {
                this.Key_value = value;
            }
        }
        
        [DefaultValue(false)]
        public override bool IsInternal
        {
            get
            {
                return false;
            }
        }
        
        /// <summary>
        /// Returns the literal 5, which must be kept equal to Id by hand.
        /// </summary>
        public override byte Func_Id
        {
            get
            {
                return 5;
            }
        }
        
        public override string Func_Name
        {
            get
            {
                return "SetNetworkInfo";
            }
        }
        
        public override byte Func_InterfaceId
        {
            get
            {
                return 253;
            }
        }
        
        public override Brimeto.Types.TU16 DefaultTimeOut
        {
            get
            {
                return ((Brimeto.Types.TU16)(((ushort)(2))));
            }
        }
    }
}
