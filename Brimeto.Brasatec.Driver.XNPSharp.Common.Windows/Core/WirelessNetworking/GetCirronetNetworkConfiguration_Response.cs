/*
 * Holds the reply to function 10 on interface 253: a TS8 network number followed by a TU8 lockout
 * key. The two values are written and read in that fixed order, each through its own
 * ToBinaryStream and Globals.UnPack, and Parsed records whether both reads succeeded. The layout
 * is the same as SetCirronetNetworkConfiguration_Request, which sends these values under Id 11.
 */
using System;
using Brimeto.Types.Devices;
using System.IO;
using System.ComponentModel;
using Brimeto.Types;

namespace Brimeto.Core.WirelessNetworking
{
    [Response()]
    class GetCirronetNetworkConfiguration_Response : DeviceResponse<GetCirronetNetworkConfiguration_Response>
    {
        /// <summary>
        /// Defaults to a new TS8, whose initial value comes from that type's constructor.
        /// </summary>
        private TS8 networkNumber;
        private TU8 lockoutKey;

        public const byte Id = 10;

        /// <summary>
        /// default constructor
        /// </summary>
        public GetCirronetNetworkConfiguration_Response()
        {
            this.networkNumber = new TS8();
            this.lockoutKey = new TU8();
        }

        /// <summary>
        /// Stores both objects as passed. Null for either would make ToBinaryStream throw on that
        /// field.
        /// </summary>
        public GetCirronetNetworkConfiguration_Response(TS8 networkNumber, TU8 lockoutKey)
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
                return "GetCirronetNetworkConfiguration";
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
        /// networkNumber must come before lockoutKey. ParseBinaryStream reads them in the same
        /// order, so swapping one side would give each field the other's value.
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

        public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
        {
            try
            {
                // The first UnPack consumes networkNumber's encoding and the second consumes
                // lockoutKey's. If either throws, Parsed is set to Failed and the exception
                // propagates.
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
