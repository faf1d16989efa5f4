using System;
using System.IO;
using System.ComponentModel;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace Brimeto.Core.DeviceCommon
{

    /// <summary>
    /// Empty acknowledgement for StopCommand_Request, sharing Id 216 and the same timeout of 10.
    /// </summary>
    [Response]
    internal class StopCommand_Response: DeviceResponse < StopCommand_Response >
    {

        public const byte Id = 216;

        public StopCommand_Response()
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

        public override string Func_Name { get { return "StopCommand"; } }

        public override byte Func_InterfaceId { get { return 2; } }

        public override TU16 DefaultTimeOut { get { return (TU16)10; } }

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
                // Nothing to read, so the message is complete as soon as it is seen.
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
