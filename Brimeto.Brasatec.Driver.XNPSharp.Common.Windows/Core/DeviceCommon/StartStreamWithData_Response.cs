using System;
using System.IO;
using System.ComponentModel;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace Brimeto.Core.DeviceCommon
{

    /// <summary>
    /// Returns the id of the stream that was started. Pass this id to StopStreamWithData_Request,
    /// and match it against StreamWithData_Event.StreamId.
    /// </summary>
    [Response]
    internal class StartStreamWithData_Response: DeviceResponse < StartStreamWithData_Response >
    {
        private TU32 _StreamId;

        public const byte Id = 211;

        public StartStreamWithData_Response()
        {
            _StreamId = new TU32();
        }

        public StartStreamWithData_Response(TU32 streamId)
        {
            _StreamId = streamId; 
        }

        public  TU32 StreamId 
        {
            get { return _StreamId; }
            set { _StreamId = value; }
        }


        [DefaultValue(false)]
        public override bool IsInternal
        {
            get { return false; }
        }

        public override byte Func_Id
        {
            get { return Id; } 
        }

        public override string Func_Name { get { return "StartStreamWithData"; } }

        public override byte Func_InterfaceId { get { return 2; } }

        public override TU16 DefaultTimeOut { get { return (TU16)2; } }

        /// <summary>
        /// Helps the BrimetoStream to format this object to a stream of bytes.
        /// </summary>
        /// <param name="writer">The binary writer object</param>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // The stream id is the only field on the wire.
                _StreamId.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// Parses the incoming stream, converts it to this class
        /// </summary>
        /// <param name="reader">The binary reader object</param>
        /// <param name="count">The total number of bytes in the data section</param>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // Reads the single stream id field; no other bytes are expected.
                Globals.UnPack(reader, out _StreamId);
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
