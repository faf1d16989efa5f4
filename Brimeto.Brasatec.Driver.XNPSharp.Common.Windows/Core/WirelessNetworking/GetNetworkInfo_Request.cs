/*
 * Describes the GetNetworkInfo request, function 4 on interface 253 with a default timeout of 2,
 * which carries no payload. Serializing writes nothing, and parsing only marks the instance
 * Complete. The network details come back in GetNetworkInfo_Response, which declares the same Id.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;
namespace Brimeto.Core.WirelessNetworking
{
    [Brimeto.Types.Request()]
    internal class GetNetworkInfo_Request : Brimeto.Types.Devices.DeviceRequest<GetNetworkInfo_Request>
    {
        
        public const byte Id = 4;
        
        public GetNetworkInfo_Request()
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
        /// Returns the literal 4 rather than Id, so the two must be edited together or the request
        /// and its response stop matching.
        /// </summary>
        public override byte Func_Id
        {
            get
            {
                return 4;
            }
        }
        
        public override string Func_Name
        {
            get
            {
                return "GetNetworkInfo";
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
                // No bytes are consumed here, so the reader is left at the same position and the
                // status is set straight to Complete.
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
