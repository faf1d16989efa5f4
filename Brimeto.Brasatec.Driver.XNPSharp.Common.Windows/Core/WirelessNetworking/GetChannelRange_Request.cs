/*
 * Describes the GetChannelRange request, function 7 on interface 253 with a default timeout of 2,
 * which carries no payload. Serializing writes nothing, and parsing reads nothing and only marks
 * the instance Complete. The channel data comes back in GetChannelRange_Response, which declares
 * the same Id.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;
namespace Brimeto.Core.WirelessNetworking
{
    [Brimeto.Types.Request()]
    internal class GetChannelRange_Request : Brimeto.Types.Devices.DeviceRequest<GetChannelRange_Request>
    {
        
        public const byte Id = 7;
        
        public GetChannelRange_Request()
        {
        }
        
        [DefaultValue(false)]
        public override bool IsInternal
        {
            get
            {
                return false;
            }
        }
        
        /// <summary>
        /// Returns the literal 7 rather than Id, so the two must be changed together or this
        /// request and its response stop reporting the same function number.
        /// </summary>
        public override byte Func_Id
        {
            get
            {
                return 7;
            }
        }
        
        public override string Func_Name
        {
            get
            {
                return "GetChannelRange";
            }
        }
        
        public override byte Func_InterfaceId
        {
            get
            {
                return 253;
            }
        }
        
        public override Brimeto.Types.TU16 DefaultTimeOut
        {
            get
            {
                return ((Brimeto.Types.TU16)(((ushort)(2))));
            }
        }
        
        public override void ToBinaryStream(BinaryWriter writer)
        {
            // Packet has no input parameters, intentionally left empty.
        }
        
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // Nothing is read, so the reader's position is left where it was and the status
                // becomes Complete at once.
                this.Parsed = ParsedStatus.Complete;
            }
            catch (Exception e)
            {
                this.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
