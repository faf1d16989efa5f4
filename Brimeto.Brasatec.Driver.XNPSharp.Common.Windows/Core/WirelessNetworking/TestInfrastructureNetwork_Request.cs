/*
 * Describes the TestInfrastructureNetwork request, function 241 on interface 253 with a default
 * timeout of 2, which carries no payload. Serializing writes nothing and parsing only marks the
 * instance Complete. The result comes back in TestInfrastructureNetwork_Response, which shares the
 * Id. It is marked Obsolete, so any use compiles with a warning.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;
namespace Brimeto.Core.WirelessNetworking
{
    /// <summary>
    /// Obsolete has no message or error flag, so using the class gives a build warning, not an
    /// error.
    /// </summary>
    [Brimeto.Types.Request()]
    [Obsolete()]
    internal class TestInfrastructureNetwork_Request : Brimeto.Types.Devices.DeviceRequest<TestInfrastructureNetwork_Request>
    {
        
        public const byte Id = 241;
        
        public TestInfrastructureNetwork_Request()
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
        /// Returns the Id constant, 241, the same number TestInfrastructureNetwork_Response
        /// reports, both on interface 253.
        /// </summary>
        public override byte Func_Id
        {
            get
            {
                return Id;
            }
        }
        
        public override string Func_Name
        {
            get
            {
                return "TestInfrastructureNetwork";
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
                // Nothing is read, so the reader keeps its position and parsing always ends in
                // Complete.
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
