using System;
using System.IO;
using System.ComponentModel;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace Brimeto.Core.DeviceCommon
{

    /// <summary>
    /// Stops the stream whose id came back in StartStreamWithData_Response. Id 212 pairs this with
    /// StopStreamWithData_Response.
    /// </summary>
    [Request]
    internal class StopStreamWithData_Request: DeviceRequest < StopStreamWithData_Request >
    {
        private TU32 _StreamId;

        public const byte Id = 212;

        public StopStreamWithData_Request()
        {
            _StreamId = new TU32();
        }

        public StopStreamWithData_Request(TU32 streamId)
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

        public override string Func_Name { get { return "StopStreamWithData"; } }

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
                // Only the stream id is sent.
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
