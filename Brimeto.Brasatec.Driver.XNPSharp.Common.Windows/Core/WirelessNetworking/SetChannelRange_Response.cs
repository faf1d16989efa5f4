/*
 * Models the empty reply to function 6 on interface 253 as a DeviceResponse subclass. The identity
 * overrides return fixed values, writing produces no payload bytes, and parsing reads nothing and
 * only marks the response as Complete.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;
namespace Brimeto.Core.WirelessNetworking
{
    /// <summary>
    /// Reply to function 6. It carries no fields and only confirms the request.
    /// </summary>
    [Brimeto.Types.Response()]
    internal class SetChannelRange_Response : Brimeto.Types.Devices.DeviceResponse<SetChannelRange_Response>
    {
        
        /// <summary>
        /// Shares the value 6 with SetChannelRange_Request, so the request and its reply carry the
        /// same function id. Func_Id returns this value.
        /// </summary>
        public const byte Id = 6;
        
        public SetChannelRange_Response()
        {
        }
        
        [DefaultValue(false)]
        public override bool IsInternal
        {
            get {
                return false;
            }
        }
        
        public override byte Func_Id
        {
            get {
                return Id;
            }
        }
        
        public override string Func_Name
        {
            get {
                return "SetChannelRange";
            }
        }
        
        public override byte Func_InterfaceId
        {
            get {
                return 253;
            }
        }
        
        public override Brimeto.Types.TU16 DefaultTimeOut
        {
            get {
                return ((Brimeto.Types.TU16)(((ushort)(2))));
            }
        }
        
        /// <summary>
        /// Writing nothing here means the serialized reply body is zero bytes long.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            // Packet has no input parameters, intentionally left empty.
        }
        
        /// <summary>
        /// The reader is never advanced and count is ignored, so any bytes after this point stay in
        /// the stream for the caller.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // With no payload, parsing always completes.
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
