/*
 * Defines the StartTracker request/response pair on interface 0x05, with id 0x03. The request body
 * is a single TrackerMode enum: ToBinaryStream writes it with CalrivoSerializeRoot.WriteEnum and
 * ParseBinaryStream reads it back with ReadEnum, so the two must stay in step. The response
 * carries no body.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    [Request]
    class StartTrackerRequest : DeviceRequest<StartTrackerRequest>
    {
        public const byte StartTrackerId = 0x03;
        private TrackerMode _trackerMode;

        /// <summary>
        /// global:: is required because inside this class the name TrackerMode means the property
        /// declared below, not the enum type.
        /// </summary>
        public StartTrackerRequest() : base() { _trackerMode = global::TrackerMode.Default; }

        /// <summary>
        /// Lets the caller choose the mode sent to the device. The parameterless form falls back to
        /// TrackerMode.Default.
        /// </summary>
        public StartTrackerRequest(TrackerMode trackerMode) : base() { _trackerMode = trackerMode; }

        public TrackerMode TrackerMode { get => _trackerMode; set => _trackerMode = value; }

        [DefaultValue(false)]
        public override bool IsInternal
        {
            get
            {
                return false;
            }
        }
        #region IDeviceRequestResponse Members

        public override byte Func_Id { get { return StartTrackerId; } }

        public override String Func_Name { get { return "StartTracker"; } }

        public override byte Func_InterfaceId { get { return 0x05; } }

        public override TU16 DefaultTimeOut { get { return 0; } }

        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // The enum is written through CalrivoSerializeRoot so that ReadEnum in
                // ParseBinaryStream can decode the same layout.
                CalrivoSerializeRoot.WriteEnum<TrackerMode>(_trackerMode, writer);
            }
            catch (Exception)
            {
                // The exception is rethrown as is, and no Parsed status is changed on the write
                // path.
                throw;
            }
        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // The field is overwritten only if ReadEnum succeeds. Parsed becomes Complete only
                // after that, and any exception leaves Failed set and is rethrown.
                _trackerMode = (TrackerMode)CalrivoSerializeRoot.ReadEnum<TrackerMode>(reader);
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
    class StartTrackerResponse : DeviceResponse<StartTrackerResponse>
    {
        /// <summary>
        /// This matches StartTrackerId, so the request and its response share id 0x03.
        /// </summary>
        public const byte StartTrackerResponseId = 0x03;
        public StartTrackerResponse() : base() { }

        [DefaultValue(false)]
        public override bool IsInternal
        {
            get
            {
                return false;
            }
        }
        #region IDeviceRequestResponse Members

        public override byte Func_Id { get { return StartTrackerResponseId; } }

        public override String Func_Name { get { return "StartTracker"; } }

        public override byte Func_InterfaceId { get { return 0x05; } }

        public override TU16 DefaultTimeOut { get { return 0; } }

        public override void ToBinaryStream(BinaryWriter writer) { }

        /// <summary>
        /// The response has no payload, so count is ignored and parsing just marks Complete.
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
