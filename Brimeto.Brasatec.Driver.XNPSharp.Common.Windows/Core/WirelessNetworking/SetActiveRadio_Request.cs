/*
 * Builds the request for function 13 on interface 253, which carries a TArray of LinkTypeWrap
 * entries. Its layout mirrors GetActiveRadio_Response: ToBinaryStream delegates the whole payload
 * to the array, and ParseBinaryStream rebuilds it with Globals.UnPack. The TArray encoding
 * therefore sets the byte layout. Radios presents the array as a LinkTypeWrap[] through TArray's
 * casts.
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
    class SetActiveRadio_Request : DeviceRequest<SetActiveRadio_Request>
    {
        /// <summary>
        /// An empty TArray by default, so serializing an untouched request writes the array's empty
        /// encoding. A null array passed to the constructor would make ToBinaryStream throw.
        /// </summary>
        private TArray<LinkTypeWrap> radios;

        /// <summary>
        /// The set side of the radio pair. GetActiveRadio uses 14, and SetActiveRadio_Response
        /// matches this 13.
        /// </summary>
        public const byte Id = 13;

        /// <summary>
        /// default constructor
        /// </summary>
        public SetActiveRadio_Request()
        {
            this.radios = new TArray<LinkTypeWrap>();
        }

        public SetActiveRadio_Request(TArray<LinkTypeWrap> radios)
        {
            this.radios = radios;
        }

        //############- nodes -################

        public LinkTypeWrap[] Radios
        {
            get { return (LinkTypeWrap[])this.radios; }
            set { this.radios = (TArray<LinkTypeWrap>)value; }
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
                return "SetActiveRadio";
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
                this.radios.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                throw;
            }
        }

        #endregion

        #region IDeviceParseable<SetActiveRadio_Request> Members

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // Replaces radios with the decoded array. Parsed is set to Complete on success, or
                // to Failed before the exception is rethrown.
                Globals.UnPack(reader, out this.radios);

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
