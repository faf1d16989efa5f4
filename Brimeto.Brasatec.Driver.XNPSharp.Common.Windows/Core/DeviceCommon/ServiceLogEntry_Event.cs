/*
 * Carries a server-sent service log event made of a structured header and a data blob, identified
 * by Func_Id 2 on interface 2. ToBinaryStream and ParseBinaryStream handle the same two fields in
 * the same order, header then blob, so an instance written by one can be read back by the other.
 * ParseBinaryStream records its outcome in Parsed, which callers can check in addition to catching
 * the exception.
 */
using System;
using System.IO;
using System.ComponentModel;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace Brimeto.Core.DeviceCommon
{

    [DeviceEvent]
    internal class ServiceLogEntry_Event: DeviceEventFromServer < ServiceLogEntry_Event >
    {
        private ServiceLogHeader _ServiceEventHeader;
        private TBlob _ServiceEventData;

        public const byte Id = 2;

        public ServiceLogEntry_Event()
        {
            // Fills both fields with empty instances, so serializing a freshly built event has
            // objects to call.
            _ServiceEventHeader = new ServiceLogHeader();
            _ServiceEventData = new TBlob();
        }

        public ServiceLogEntry_Event(ServiceLogHeader serviceEventHeader, TBlob serviceEventData)
        {
            _ServiceEventHeader = serviceEventHeader; 
            _ServiceEventData = serviceEventData; 
        }

        public  ServiceLogHeader ServiceEventHeader 
        {
            get { return _ServiceEventHeader; }
            set { _ServiceEventHeader = value; }
        }

        public  TBlob ServiceEventData 
        {
            get { return _ServiceEventData; }
            set { _ServiceEventData = value; }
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

        public override string Func_Name { get { return "ServiceLogEntry"; } }

        public override byte Func_InterfaceId { get { return 2; } }

        /// <summary>
        /// Helps the BrimetoStream to format this object to a stream of bytes.
        /// </summary>
        /// <param name="writer">The binary writer object</param>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                _ServiceEventHeader.ToBinaryStream(writer);
                _ServiceEventData.ToBinaryStream(writer);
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
                // The header is read before the blob to mirror ToBinaryStream; reading them in any
                // other order would misalign the stream.
                Globals.UnPack(reader, out _ServiceEventHeader);
                Globals.UnPack(reader, out _ServiceEventData);
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // If either UnPack throws, Parsed becomes Failed before the exception is rethrown,
                // and a header already read stays in its field.
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
