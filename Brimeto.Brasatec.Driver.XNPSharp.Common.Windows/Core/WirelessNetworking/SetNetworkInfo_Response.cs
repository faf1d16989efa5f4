/*
 * Models the empty reply to function 5 on interface 253 as a DeviceResponse subclass, marked
 * Obsolete so the compiler warns wherever it is referenced. Its overrides return fixed identity
 * values. Serializing writes nothing, and parsing reads nothing and simply records Complete.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;
namespace Brimeto.Core.WirelessNetworking
{
    /// <summary>
    /// Reply to function 5. It carries no fields, so receiving it is the whole result.
    /// </summary>
    [Brimeto.Types.Response()]
    [Obsolete()]
    internal class SetNetworkInfo_Response : Brimeto.Types.Devices.DeviceResponse<SetNetworkInfo_Response>
    {
        
        public const byte Id = 5;
        
        public SetNetworkInfo_Response()
        {
        }
        
        /// <summary>
        /// DefaultValue only describes the default to tools that read the attribute. The getter
        /// itself always returns false.
        /// </summary>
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
                return "SetNetworkInfo";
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
        /// A zero-length body is the whole wire form of this reply.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            // Packet has no input parameters, intentionally left empty.
        }
        
        /// <summary>
        /// Neither reader nor count is used, so the stream position is unchanged when this returns.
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
