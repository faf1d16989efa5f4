/*
 * Represents the request that stops data output, with function id 2, interface 4 and timeout 0. It
 * has no payload: ToBinaryStream writes nothing, and ParseBinaryStream only sets the base Parsed
 * state to Complete.
 */
using System;
using System.ComponentModel;
using System.Diagnostics;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    [RequestAttribute()]
    internal class StopDataOutputRequest : DeviceRequest<StopDataOutputRequest>
    {
        /// <summary>
        /// Same id as StopDataOutputResponse, one above the start request's id of 1.
        /// </summary>
        public const byte StopDataOutputId = 2;


        public StopDataOutputRequest()
        {
        }

        [DefaultValue(false)]
        public override bool IsInternal
        {
            get { return false; }
        }

        public override byte Func_Id
        {
            get { return StopDataOutputId; }
        }

        public override string Func_Name
        {
            get { return "StopDataOutput"; }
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

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {

            try
            {
                // There is no body to read, so parsing only records success.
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
