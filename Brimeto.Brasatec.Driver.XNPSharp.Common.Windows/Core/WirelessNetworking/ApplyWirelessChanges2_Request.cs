/*
 * Builds and reads the request for function 16 on interface 253, whose only payload is an
 * ApplyChangesTimeframe enum. The caller picks the timeframe through a constructor or the
 * Timeframe property. ToBinaryStream writes it, and ParseBinaryStream reads it back and records
 * the outcome in Parsed.
 */
using System;
using Brimeto.Types.Devices;
using System.IO;
using System.ComponentModel;
using Brimeto.Types;

namespace Brimeto.Core.WirelessNetworking
{
    [Request()]
    class ApplyWirelessChanges2_Request : DeviceRequest<ApplyWirelessChanges2_Request>
    {
        /// <summary>
        /// Sent as the entire request body. It is Immediate when the parameterless constructor is
        /// used.
        /// </summary>
        private ApplyChangesTimeframe timeframe;

        /// <summary>
        /// Shares the value 16 with ApplyWirelessChanges2_Response. It differs from
        /// ApplyWirelessChanges_Request's 12, though both requests carry the same timeframe
        /// payload.
        /// </summary>
        public const byte Id = 16;

        /// <summary>
        /// default constructor
        /// </summary>
        public ApplyWirelessChanges2_Request()
        {
            timeframe = ApplyChangesTimeframe.Immediate;
        }

        public ApplyWirelessChanges2_Request(ApplyChangesTimeframe timeframe)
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
                return "ApplyWirelessChanges2";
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
                // The timeframe is the whole payload, encoded with CalrivoSerializeRoot's enum width.
                CalrivoSerializeRoot.WriteEnum<ApplyChangesTimeframe>(this.timeframe, writer);
            }
            catch (Exception)
            {
                throw;
            }
        }

        #endregion

        #region IDeviceParseable<ApplyWirelessChanges2_Request> Members

        /// <summary>
        /// Reads the timeframe at the same CalrivoSerializeRoot enum width that ToBinaryStream
        /// used. Parsed becomes Complete only after the read succeeds; any exception sets Failed
        /// and is then rethrown to the caller.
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
