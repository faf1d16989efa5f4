/*
 * Builds the request for function 15 on interface 253, which carries a LinkTypeWrap followed by a
 * TBool flag. Values come from a constructor or the two properties. ToBinaryStream emits them in
 * that fixed order, each through its own serializer. The reply, RevertWirelessChanges_Response,
 * shares Id 15 and has no payload.
 */
using System;
using Brimeto.Types.Devices;
using System.IO;
using System.ComponentModel;
using Brimeto.Types;
using Brimeto.Core.Supervisor;

namespace Brimeto.Core.WirelessNetworking
{
    [Request()]
    class RevertWirelessChanges_Request : DeviceRequest<RevertWirelessChanges_Request>
    {
        /// <summary>
        /// Written first. The default constructor gives a fresh LinkTypeWrap whose value is
        /// whatever its own constructor sets.
        /// </summary>
        private LinkTypeWrap linkType;
        /// <summary>
        /// Written second, right after linkType, so a reader must take the link type before the
        /// flag.
        /// </summary>
        private TBool revertUnspecificWirelessData;

        public const byte Id = 15;

        /// <summary>
        /// default constructor
        /// </summary>
        public RevertWirelessChanges_Request()
        {
            this.linkType = new LinkTypeWrap();
            this.revertUnspecificWirelessData = new TBool();
        }

        public RevertWirelessChanges_Request(LinkTypeWrap linkType, TBool revertUnspecificWirelessData)
        {
            this.linkType = linkType;
            this.revertUnspecificWirelessData = revertUnspecificWirelessData;
        }

        //############- nodes -################

        public LinkTypeWrap LinkType
        {
            get { return this.linkType; }
            set { this.linkType = value; }
        }

        public TBool RevertUnspecificWirelessData
        {
            get { return this.revertUnspecificWirelessData; }
            set { this.revertUnspecificWirelessData = value; }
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
                return "RevertWirelessChanges";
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
        /// Any exception from either write is rethrown unchanged. If the second write fails, the
        /// link type's bytes may already be in the writer's stream.
        /// </summary>
        public override void ToBinaryStream(System.IO.BinaryWriter writer)
        {
            try
            {
                this.linkType.ToBinaryStream(writer);
                this.revertUnspecificWirelessData.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                throw;
            }
        }

        #endregion
    }
}
