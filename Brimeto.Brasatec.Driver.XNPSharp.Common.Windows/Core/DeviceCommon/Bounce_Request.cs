/*
 * Builds the request that sends a checksum and a data blob to a device, using Func_Id 210 on
 * interface 2 with a default timeout of 10. ToBinaryStream writes the checksum first and the blob
 * second, so the receiving side must read them in that order.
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
    internal class Bounce_Request: DeviceRequest < Bounce_Request >
    {
        private TU32 _DataChecksum;
        private TBlob _Data;

        public const byte Id = 210;

        public Bounce_Request()
        {
            _DataChecksum = new TU32();
            _Data = new TBlob();
        }

        public Bounce_Request(TU32 dataChecksum, TBlob data)
        {
            _DataChecksum = dataChecksum; 
            _Data = data; 
        }

        /// <summary>
        /// The chk:Data mapping ties this checksum to the Data property by name, and the
        /// class-level UsesMapping attribute marks the class as carrying such mappings.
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

        /// <summary>
        /// The value is returned as a TU16 constant; whatever reads DefaultTimeOut decides its
        /// unit.
        /// </summary>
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
            }
            catch (Exception)
            {
                throw;
            }
        }

    }
}
