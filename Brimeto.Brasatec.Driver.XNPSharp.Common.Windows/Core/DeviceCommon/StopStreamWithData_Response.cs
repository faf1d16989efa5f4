using System;
using System.IO;
using System.ComponentModel;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace Brimeto.Core.DeviceCommon
{

    /// <summary>
    /// Empty acknowledgement for StopStreamWithData_Request. It carries no fields, and its arrival
    /// is the whole signal.
    /// </summary>
    [Response]
    internal class StopStreamWithData_Response: DeviceResponse < StopStreamWithData_Response >
    {

        public const byte Id = 212;

        public StopStreamWithData_Response()
        {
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
            //No paramters to parse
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
                // With no fields to read, parsing is always complete.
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
