using System;
using System.IO;
using System.ComponentModel;
using Brimeto.Types;
using Brimeto.Types.Devices;
using Brimeto.Core.XnpProtocol;

namespace Brimeto.Core.DeviceCommon
{
    /// <summary>
    /// Reply to Bounce_Request. It echoes the checksum and data and adds a validation status after
    /// them.
    /// </summary>
    [Response]
    internal class Bounce_Response: DeviceResponse < Bounce_Response >
    {
        private TU32 _DataChecksum;
        private TBlob _Data;
        private RequestStatus _ValidationResult;

        public const byte Id = 210;

        public Bounce_Response()
        {
            _DataChecksum = new TU32();
            _Data = new TBlob();
            // A new response defaults to Ok until a parsed or assigned status replaces it.
            _ValidationResult = RequestStatus.Ok;
        }

        public Bounce_Response(TU32 dataChecksum, TBlob data, RequestStatus validationResult)
        {
            _DataChecksum = dataChecksum; 
            _Data = data; 
            _ValidationResult = validationResult; 
        }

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

        public  RequestStatus ValidationResult 
        {
            get { return _ValidationResult; }
            set { _ValidationResult = value; }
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

        public override string Func_Name { get { return "Bounce"; } }

        public override byte Func_InterfaceId { get { return 2; } }

        public override TU16 DefaultTimeOut { get { return (TU16)10; } }

        /// <summary>
        /// Helps the BrimetoStream to format this object to a stream of bytes.
        /// </summary>
        /// <param name="writer">The binary writer object</param>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                _DataChecksum.ToBinaryStream(writer);
                _Data.ToBinaryStream(writer);
                // The status enum is written last, after the variable-length blob, so the reader
                // must take it only after the blob has been fully consumed.
                CalrivoSerializeRoot.WriteEnum<RequestStatus>(_ValidationResult, writer);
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
                Globals.UnPack(reader, out _DataChecksum);
                Globals.UnPack(reader, out _Data);
                // The enum is read through the same CalrivoSerializeRoot helper that writes it, so
                // both sides keep the same encoding of RequestStatus.
                _ValidationResult = (RequestStatus)CalrivoSerializeRoot.ReadEnum<RequestStatus>(reader);
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // On failure the fields read so far keep their new values while Parsed reports
                // Failed.
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
