/*
 * Represents a server-sent event that delivers a data blob tagged with a stream id, a sequence
 * number, a sequence maximum and a checksum, under Func_Id 203 on interface 2. ParseBinaryStream
 * fills the five fields from a binary reader in that order and sets Parsed to Complete or Failed.
 * This class overrides only the parsing side.
 */
using System;
using System.IO;
using System.ComponentModel;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace Brimeto.Core.DeviceCommon
{

    [DeviceEvent]
    [UsesMapping]
    internal class StreamWithData_Event: DeviceEventFromServer < StreamWithData_Event >
    {
        private TU32 _StreamId;
        private TU32 _SequenceNumber;
        private TU32 _SequenceMax;
        private TU32 _DataChecksum;
        private TBlob _Data;

        public const byte Id = 203;

        public StreamWithData_Event()
        {
            _StreamId = new TU32();
            _SequenceNumber = new TU32();
            _SequenceMax = new TU32();
            _DataChecksum = new TU32();
            _Data = new TBlob();
        }

        /// <summary>
        /// Stores each argument in its field as given, without checking sequenceNumber against
        /// sequenceMax.
        /// </summary>
        public StreamWithData_Event(TU32 streamId, TU32 sequenceNumber, TU32 sequenceMax, TU32 dataChecksum, TBlob data)
        {
            _StreamId = streamId; 
            _SequenceNumber = sequenceNumber; 
            _SequenceMax = sequenceMax; 
            _DataChecksum = dataChecksum; 
            _Data = data; 
        }

        public  TU32 StreamId 
        {
            get { return _StreamId; }
            set { _StreamId = value; }
        }

        public  TU32 SequenceNumber 
        {
            get { return _SequenceNumber; }
            set { _SequenceNumber = value; }
        }

        public  TU32 SequenceMax 
        {
            get { return _SequenceMax; }
            set { _SequenceMax = value; }
        }

        /// <summary>
        /// This mapping tag ties the checksum to the Data property by name, in the same way as the
        /// stream request does.
        /// </summary>
        [Mapping("chk:Data")]
        public  TU32 DataChecksum 
        {
            get { return _DataChecksum; }
            set { _DataChecksum = value; }
        }

        public  TBlob Data 
        {
            get { return _Data; }
            set { _Data = value; }
        }


        public override byte Func_Id
        {
            get { return Id; } 
        }

        [DefaultValue(false)]
        public override bool IsInternal
        {
            get { return false; }
        }

        public override string Func_Name { get { return "StreamWithData"; } }

        public override byte Func_InterfaceId { get { return 2; } }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // Reads the five fields in wire order, with the id and sequence fields before the
                // checksum, so the blob is the last value consumed.
                Globals.UnPack(reader, out _StreamId);
                Globals.UnPack(reader, out _SequenceNumber);
                Globals.UnPack(reader, out _SequenceMax);
                Globals.UnPack(reader, out _DataChecksum);
                Globals.UnPack(reader, out _Data);
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // A failure marks Parsed as Failed and rethrows, and fields read earlier keep
                // their new values.
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
