using System;
using System.IO;
using System.ComponentModel;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace Brimeto.Core.DeviceCommon
{

    /// <summary>
    /// Client-side event with no payload. It shares Id 216 with StopCommand_Request and
    /// StopCommand_Response, so the direction and kind of message are what tell them apart.
    /// </summary>
    [ClientEvent]
    internal class StopCommandEvent_Event: DeviceEventFromClient < StopCommandEvent_Event >
    {
        public const byte Id = 216;

        public StopCommandEvent_Event()
        {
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

        public override string Func_Name { get { return "StopCommandEvent"; } }

        public override byte Func_InterfaceId { get { return 2; } }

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
                // With no fields to read, parsing always succeeds and the catch cannot be reached
                // in practice.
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
