/*
 * Defines the request that starts a stream on a device. It sends a count, an interval, a checksum
 * and a data blob under Func_Id 211 on interface 2, with a default timeout of 2. ToBinaryStream
 * writes the four fields in declaration order and ParseBinaryStream reads them back in the same
 * order, so the two methods must change together. The checksum property carries a chk:Data mapping
 * that names the blob it belongs with.
 */
using System;
using System.IO;
using System.ComponentModel;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace Brimeto.Core.DeviceCommon
{

    [Request]
    [UsesMapping]
    internal class StartStreamWithData_Request: DeviceRequest < StartStreamWithData_Request >
    {
        private TU32 _Count;
        private TU32 _Interval;
        private TU32 _DataChecksum;
        private TBlob _Data;

        /// <summary>
        /// Func_Id reports this value, and the matching StartStreamWithData_Response uses the same
        /// number, 211.
        /// </summary>
        public const byte Id = 211;

        public StartStreamWithData_Request()
        {
            _Count = new TU32();
            _Interval = new TU32();
            _DataChecksum = new TU32();
            _Data = new TBlob();
        }

        /// <summary>
        /// Takes the four values in wire order: count, interval, checksum, data.
        /// </summary>
        public StartStreamWithData_Request(TU32 count, TU32 interval, TU32 dataChecksum, TBlob data)
        {
            _Count = count; 
            _Interval = interval; 
            _DataChecksum = dataChecksum; 
            _Data = data; 
        }

        public  TU32 Count 
        {
            get { return _Count; }
            set { _Count = value; }
        }

        public  TU32 Interval 
        {
            get { return _Interval; }
            set { _Interval = value; }
        }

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
                // The layout is Count, then Interval, then DataChecksum, then Data; a reader that
                // skipped Interval would take its bytes as the checksum.
                _Count.ToBinaryStream(writer);
                _Interval.ToBinaryStream(writer);
                _DataChecksum.ToBinaryStream(writer);
                _Data.ToBinaryStream(writer);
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
                Globals.UnPack(reader, out _Count);
                Globals.UnPack(reader, out _Interval);
                Globals.UnPack(reader, out _DataChecksum);
                Globals.UnPack(reader, out _Data);
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // Any failing UnPack marks Parsed as Failed and rethrows, while fields unpacked
                // before it keep their new values, so the object may hold a mix of old and new
                // data.
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
