using System;
using System.IO;
using System.ComponentModel;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace Brimeto.Core.DeviceCommon
{

    /// <summary>
    /// Asks the device to stop the command it is running. The message has no payload, and it uses a
    /// timeout of 10.
    /// </summary>
    [Request]
    internal class StopCommand_Request: DeviceRequest < StopCommand_Request >
    {
        public const byte Id = 216;

        public StopCommand_Request()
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
