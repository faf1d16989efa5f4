/*
 * Represents the device's answer to StartDataOutputRequest, with the same function id 1, interface
 * 4 and timeout 0. The answer has no payload. ToBinaryStream writes nothing, and ParseBinaryStream
 * consumes nothing from the reader and only sets Parsed to Complete.
 */
using System;
using System.ComponentModel;
using System.Diagnostics;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    [ResponseAttribute()]
    internal class StartDataOutputResponse : DeviceResponse<StartDataOutputResponse>
    {
        /// <summary>
        /// Matches StartDataOutputRequest.StartDataOutputId and DataOutputEvent.DataOutputId.
        /// </summary>
        public const byte StartDataOutputId = 1;
        public StartDataOutputResponse()
        {
        }

        [DefaultValue(false)]
        public override bool IsInternal
        {
            get { return false; }
        }

        public override byte Func_Id
        {
            get { return StartDataOutputId; }
        }

        public override string Func_Name
        {
            get { return "StartDataOutput"; }
        }

        public override byte Func_InterfaceId
        {
            get { return 4; }
        }

        public override TU16 DefaultTimeOut
        {
            get { return 0; }
        }

        public override void ToBinaryStream(BinaryWriter writer)
        {

        }

        /**
          Parsing input binary stream.
          Parameters:

          count - incoming binary stream size
          */
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {

            try
            {
                // The answer has no fields, so reaching this point is enough to call the parse
                // complete.
                base.Parsed = ParsedStatus.Complete;

            }
            catch (Exception e)
            {
                Debug.WriteLine(string.Concat("Exception Error: "), e.ToString());
                base.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
