/*
 * Defines the StopTracker request/response pair on interface 0x05, with id 0x04. Unlike
 * StartTrackerRequest, the stop request carries no TrackerMode, so both messages have empty
 * bodies. Parsing reads nothing and marks Complete, and both report a DefaultTimeOut of 0.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    [Request]
    class StopTrackerRequest : DeviceRequest<StopTrackerRequest>
    {
        /// <summary>
        /// The response below uses the same 0x04, following the pattern of equal ids for each pair.
        /// </summary>
        public const byte StopTrackerId = 0x04;
        public StopTrackerRequest() : base() { }

        [DefaultValue(false)]
        public override bool IsInternal
        {
            get
            {
                return false;
            }
        }
        #region IDeviceRequestResponse Members

        public override byte Func_Id { get { return StopTrackerId; } }

        public override String Func_Name { get { return "StopTracker"; } }

        public override byte Func_InterfaceId { get { return 0x05; } }

        public override TU16 DefaultTimeOut { get { return 0; } }

        /// <summary>
        /// There are no parameters to send, so the body is empty.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer) { }

        /// <summary>
        /// count is ignored because nothing is read. On failure Parsed is set to Failed and the
        /// exception is rethrown.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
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

    [Response]
    class StopTrackerResponse : DeviceResponse<StopTrackerResponse>
    {
        /// <summary>
        /// This matches StopTrackerId.
        /// </summary>
        public const byte StopTrackerResponseId = 0x04;
        public StopTrackerResponse() : base() { }

        [DefaultValue(false)]
        public override bool IsInternal
        {
            get
            {
                return false;
            }
        }
        #region IDeviceRequestResponse Members

        public override byte Func_Id { get { return StopTrackerResponseId; } }

        public override String Func_Name { get { return "StopTracker"; } }

        public override byte Func_InterfaceId { get { return 0x05; } }

        public override TU16 DefaultTimeOut { get { return 0; } }

        /// <summary>
        /// The response carries no data.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer) { }

        /// <summary>
        /// Only the status changes here, because there is no payload to decode.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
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
