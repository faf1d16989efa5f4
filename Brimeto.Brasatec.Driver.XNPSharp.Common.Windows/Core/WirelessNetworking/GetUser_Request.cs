/*
 * Describes the GetUser request, function 8 on interface 253 with a default timeout of 2, which
 * sends no payload and reads nothing back when parsed. It is marked Obsolete, so any use still
 * works but compiles with a warning.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;
namespace Brimeto.Core.WirelessNetworking
{
    /// <summary>
    /// Obsolete is given no message or error flag, so code that uses this class still builds and
    /// only gets a warning.
    /// </summary>
    [Brimeto.Types.Request()]
    [Obsolete()]
    internal class GetUser_Request : Brimeto.Types.Devices.DeviceRequest<GetUser_Request>
    {
        
        public const byte Id = 8;
        
        public GetUser_Request()
        {
        }
        
        [DefaultValue(false)]
        public override bool IsInternal
        {
            get {
                return false;
            }
        }
        
        /// <summary>
        /// Returns the literal 8, which must be kept equal to Id by hand.
        /// </summary>
        public override byte Func_Id
        {
            get {
                return 8;
            }
        }
        
        public override string Func_Name
        {
            get {
                return "GetUser";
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
        
        public override void ToBinaryStream(BinaryWriter writer)
        {
            // Packet has no input parameters, intentionally left empty.
        }
        
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // No fields to read, so parsing cannot consume bytes and the status becomes
                // Complete straight away.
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
