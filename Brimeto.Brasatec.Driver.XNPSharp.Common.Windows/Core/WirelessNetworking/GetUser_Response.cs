/*
 * Holds a reply for function 8 on interface 253 whose only payload is a TStringW name.
 * ToBinaryStream hands the name to its own serializer and ParseBinaryStream rebuilds it with
 * Globals.UnPack, so TStringW's encoding decides the byte layout. The class carries the Obsolete
 * attribute, so the compiler warns wherever it is referenced.
 */
using System;
using Brimeto.Types.Devices;
using System.IO;
using System.ComponentModel;
using Brimeto.Types;

namespace Brimeto.Core.WirelessNetworking
{
    [Obsolete]
    [Response()]
    class GetUser_Response : DeviceResponse<GetUser_Response>
    {
        /// <summary>
        /// Starts as a new TStringW. The parameterised constructor stores the caller's instance,
        /// and a null one would make ToBinaryStream throw.
        /// </summary>
        private TStringW name;

        public const byte Id = 8;

        /// <summary>
        /// default constructor
        /// </summary>
        public GetUser_Response()
        {
            this.name = new TStringW();
        }

        public GetUser_Response(TStringW name)
        {
            this.name = name;
        }

        //############- nodes -################

        public TStringW Name
        {
            get { return this.name; }
            set { this.name = value; }
        }

        [DefaultValue(false)]
        public override bool IsInternal
        {
            get
            {
                return false;
            }
        }

        public override byte Func_Id
        {
            get
            {
                return Id;
            }
        }

        public override string Func_Name
        {
            get
            {
                return "GetUser";
            }
        }

        public override byte Func_InterfaceId
        {
            get { return 253; }
        }
        public override TU16 DefaultTimeOut
        {
            get
            {
                return (TU16)(ushort)2;
            }
        }

        #region IDeviceTypeSerializable Members

        public override void ToBinaryStream(System.IO.BinaryWriter writer)
        {
            try
            {
                this.name.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                throw;
            }
        }

        #endregion

        #region IDeviceParseable<GetUser_Response> Members

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // Overwrites name with the decoded string. Parsed is set to Complete after
                // success, or to Failed before the exception is rethrown.
                Globals.UnPack(reader, out this.name);

                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }

        #endregion
    }
}
