/*
 * Builds the request for function 11 on interface 253, which carries a TS8 network number followed
 * by a TU8 lockout key. ToBinaryStream writes the two in that order through their own serializers,
 * and ParseBinaryStream reads them back in the same order with Globals.UnPack, updating Parsed.
 * The layout equals GetCirronetNetworkConfiguration_Response, and the fields of that reply fit
 * this request's two-argument constructor directly.
 */
using System;
using Brimeto.Types.Devices;
using System.IO;
using System.ComponentModel;
using Brimeto.Types;

namespace Brimeto.Core.WirelessNetworking
{
    [Request()]
    class SetCirronetNetworkConfiguration_Request : DeviceRequest<SetCirronetNetworkConfiguration_Request>
    {
        /// <summary>
        /// The default TS8 and TU8 instances get their values from their own constructors. The
        /// two-argument constructor stores the caller's objects, and null for either would make
        /// ToBinaryStream throw.
        /// </summary>
        private TS8 networkNumber;
        private TU8 lockoutKey;

        public const byte Id = 11;

        /// <summary>
        /// default constructor
        /// </summary>
        public SetCirronetNetworkConfiguration_Request()
        {
            this.networkNumber = new TS8();
            this.lockoutKey = new TU8();
        }

        public SetCirronetNetworkConfiguration_Request(TS8 networkNumber, TU8 lockoutKey)
        {
            this.networkNumber = networkNumber;
            this.lockoutKey = lockoutKey;
        }

        //############- nodes -################

        public TS8 NetworkNumber
        {
            get { return this.networkNumber; }
            set { this.networkNumber = value; }
        }

        public TU8 LockoutKey
        {
            get { return this.lockoutKey; }
            set { this.lockoutKey = value; }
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
                return "SetCirronetNetworkConfiguration";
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

        /// <summary>
        /// networkNumber is written first and lockoutKey second; ParseBinaryStream relies on this
        /// order.
        /// </summary>
        public override void ToBinaryStream(System.IO.BinaryWriter writer)
        {
            try
            {
                this.networkNumber.ToBinaryStream(writer);
                this.lockoutKey.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                throw;
            }
        }

        #endregion

        #region IDeviceParseable<SetCirronetNetworkConfiguration_Request> Members

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // The reads must follow the write order in ToBinaryStream; swapping them would
                // assign each field the other's encoded value. Parsed is set to Complete only
                // after both reads succeed; otherwise it is set to Failed and the exception is
                // rethrown.
                Globals.UnPack(reader, out this.networkNumber);
                Globals.UnPack(reader, out this.lockoutKey);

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
