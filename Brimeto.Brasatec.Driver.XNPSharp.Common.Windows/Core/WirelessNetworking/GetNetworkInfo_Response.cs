/*
 * Carries the answer to GetNetworkInfo: the network name as a wide string and three enums for
 * network type, encryption and authentication. ToBinaryStream writes the SSID first and then the
 * three enums in that order. ParseBinaryStream reads them back in the same sequence, so the pair
 * fixes the byte layout and any change must be made in both. Function 4 on interface 253 matches
 * GetNetworkInfo_Request.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;
namespace Brimeto.Core.WirelessNetworking
{
    [Brimeto.Types.Response()]
    internal class GetNetworkInfo_Response : Brimeto.Types.Devices.DeviceResponse<GetNetworkInfo_Response>
    {
        
        private Brimeto.Types.TStringW Ssid_value;

        private NetworkType NetType_value;

        private EncryptionType Encryption_value;

        private AuthenticationMode Authentication_value;

        public const byte Id = 4;
        
        /// <summary>
        /// A fresh instance has an empty SSID and each enum at its Invalid member, so all four
        /// fields have a value to write before any property is set.
        /// </summary>
        public GetNetworkInfo_Response()
        {
            Ssid_value = new Brimeto.Types.TStringW();
            NetType_value = NetworkType.Invalid;
            Encryption_value = EncryptionType.Invalid;
            Authentication_value = AuthenticationMode.Invalid;
        }
        
        /// <summary>
        /// Keeps the given SSID object and enum values as passed, without checks, just as the
        /// property setters do.
        /// </summary>
        public GetNetworkInfo_Response(Brimeto.Types.TStringW ssid, NetworkType netType, EncryptionType encryption, AuthenticationMode authentication)
        {
            this.Ssid_value = ssid;
            this.NetType_value = netType;
            this.Encryption_value = encryption;
            this.Authentication_value = authentication;
        }
        
        /// <summary>
        /// The WLAN key, when one is known (a DefaultWlanKey); this reply does not carry it on the
        /// wire, so it stays null after parsing.
        /// </summary>
        public DeviceValueType Wlankey { get; set; }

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
        
        [DefaultValue(false)]
        public override bool IsInternal
        {
            get {
                return false;
            }
        }
        
        /// <summary>
        /// Returns Id (4), the same function number that GetNetworkInfo_Request reports on the same
        /// interface 253.
        /// </summary>
        public override byte Func_Id
        {
            get {
                return Id;
            }
        }
        
        public override string Func_Name
        {
            get {
                return "GetNetworkInfo";
            }
        }
        
        public override byte Func_InterfaceId
        {
            get {
                return 253;
            }
        }
        
        public override Brimeto.Types.TU16 DefaultTimeOut
        {
            get {
                return ((Brimeto.Types.TU16)(((ushort)(2))));
            }
        }
        
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // The SSID string writes itself first, and each enum after it goes through
                // WriteEnum in a fixed order: network type, encryption, authentication.
                this.Ssid_value.ToBinaryStream(writer);
                CalrivoSerializeRoot.WriteEnum<NetworkType>(this.NetType_value, writer);
                CalrivoSerializeRoot.WriteEnum<EncryptionType>(this.Encryption_value, writer);
                CalrivoSerializeRoot.WriteEnum<AuthenticationMode>(this.Authentication_value, writer);
            }
            catch (Exception e)
            {
                throw;
            }
        }
        
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // UnPack replaces the SSID field with a newly read string, and the three enums
                // follow in the order they were written. Swapping any two reads would put the
                // bytes of one enum into another.
                Types.Globals.UnPack(reader, out this.Ssid_value);
                this.NetType_value = ((NetworkType)(CalrivoSerializeRoot.ReadEnum<NetworkType>(reader)));
                this.Encryption_value = ((EncryptionType)(CalrivoSerializeRoot.ReadEnum<EncryptionType>(reader)));
                this.Authentication_value = ((AuthenticationMode)(CalrivoSerializeRoot.ReadEnum<AuthenticationMode>(reader)));
                // Reached only when every read succeeded. On an exception, fields read so far keep
                // their new values, the status becomes Failed and the exception is rethrown.
                this.Parsed = ParsedStatus.Complete;
            }
            catch (Exception e)
            {
                this.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
