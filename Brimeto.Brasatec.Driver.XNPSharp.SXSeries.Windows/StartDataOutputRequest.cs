/*
 * Represents the request that starts data output, with function id 1 on interface 4, the same id
 * that DataOutputEvent uses. It has no payload: serialization writes nothing, and parsing only
 * sets Parsed to Complete.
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
    internal class StartDataOutputRequest : DeviceRequest<StartDataOutputRequest>
    {
        public const byte StartDataOutputId = 1;


        public StartDataOutputRequest()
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
            // Returns a timeout of 0, unlike the 4 used by the temperature compensation messages;
            // what 0 means is decided by the base class.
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
