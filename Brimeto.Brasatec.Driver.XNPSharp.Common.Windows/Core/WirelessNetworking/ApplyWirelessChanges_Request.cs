/*
 * Builds and reads the request for function 12 on interface 253, which carries a single
 * ApplyChangesTimeframe value. A timeframe set at construction or through Timeframe is written by
 * ToBinaryStream and restored by ParseBinaryStream, which also records success or failure in
 * Parsed. Its layout matches ApplyWirelessChanges2_Request; only Id and Func_Name differ.
 */
using System;
using Brimeto.Types.Devices;
using System.IO;
using System.ComponentModel;
using Brimeto.Types;

namespace Brimeto.Core.WirelessNetworking
{
    [Request()]
    class ApplyWirelessChanges_Request : DeviceRequest<ApplyWirelessChanges_Request>
    {
        /// <summary>
        /// The only field on the wire. It stays Immediate unless a constructor argument or the
        /// setter supplies another value.
        /// </summary>
        private ApplyChangesTimeframe timeframe;

        public const byte Id = 12;

        /// <summary>
        /// default constructor
        /// </summary>
        public ApplyWirelessChanges_Request()
        {
            timeframe = ApplyChangesTimeframe.Immediate;
        }

        /// <summary>
        /// Stores the given timeframe as it is; the enum value is not range-checked.
        /// </summary>
        public ApplyWirelessChanges_Request(ApplyChangesTimeframe timeframe)
        {
            this.timeframe = timeframe;
        }

        //############- nodes -################

        public ApplyChangesTimeframe Timeframe
        {
            get { return this.timeframe; }
            set { this.timeframe = value; }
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
                return "ApplyWirelessChanges";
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
                // The timeframe is the whole payload. Its enum width is fixed by CalrivoSerializeRoot
                // and has to match ReadEnum.
                CalrivoSerializeRoot.WriteEnum<ApplyChangesTimeframe>(this.timeframe, writer);
            }
            catch (Exception)
            {
                throw;
            }
        }

        #endregion

        #region IDeviceParseable<ApplyWirelessChanges_Request> Members

        /// <summary>
        /// Restores timeframe from a single enum read. Parsed is set to Complete after the read, or
        /// to Failed if the read throws, and the exception still reaches the caller.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
              this.timeframe = (ApplyChangesTimeframe)CalrivoSerializeRoot.ReadEnum<ApplyChangesTimeframe>(reader);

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
