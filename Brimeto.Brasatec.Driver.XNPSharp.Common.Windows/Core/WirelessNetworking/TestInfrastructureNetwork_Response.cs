/*
 * Carries the answer to TestInfrastructureNetwork: a 32-bit status code followed by a wide-string
 * message. ToBinaryStream writes the code and then the message, and ParseBinaryStream reads them
 * in that same order, so the two methods fix the layout together. It shares function 241 on
 * interface 253 with its request and is marked Obsolete, so any use compiles with a warning.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;
namespace Brimeto.Core.WirelessNetworking
{
    [Brimeto.Types.Response()]
    [Obsolete()]
    internal class TestInfrastructureNetwork_Response : Brimeto.Types.Devices.DeviceResponse<TestInfrastructureNetwork_Response>
    {
        
        /// <summary>
        /// The status code is stored in the library's TU32 type, which writes itself and is read
        /// back through UnPack.
        /// </summary>
        private Brimeto.Types.TU32 StatusCode_value;

        private Brimeto.Types.TStringW Message_value;

        public const byte Id = 241;
        
        /// <summary>
        /// A fresh instance holds a default TU32 and an empty message, so both fields can be
        /// written before anything is set.
        /// </summary>
        public TestInfrastructureNetwork_Response()
        {
            StatusCode_value = new Brimeto.Types.TU32();
            Message_value = new Brimeto.Types.TStringW();
        }
        
        /// <summary>
        /// Stores the code and message as given, without checks.
        /// </summary>
        public TestInfrastructureNetwork_Response(Brimeto.Types.TU32 statusCode, Brimeto.Types.TStringW message)
        {
            this.StatusCode_value = statusCode;
            this.Message_value = message;
        }
        
        public Brimeto.Types.TU32 StatusCode
        {
            get
            {
                return this.StatusCode_value;
            }
            set
            {
                this.StatusCode_value = value;
            }
        }
        
        public Brimeto.Types.TStringW Message
        {
            get
            {
                return this.Message_value;
            }
            set
            {
                this.Message_value = value;
            }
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
                return "TestInfrastructureNetwork";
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
        /// The code is written before the message; ParseBinaryStream expects exactly this order.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                this.StatusCode_value.ToBinaryStream(writer);
                this.Message_value.ToBinaryStream(writer);
            }
            catch (Exception e)
            {
                throw;
            }
        }
        
        /// <summary>
        /// The code is read first and then the message, matching the write order; UnPack replaces
        /// each field with the value it reads.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                Types.Globals.UnPack(reader, out this.StatusCode_value);
                Types.Globals.UnPack(reader, out this.Message_value);
                // Set only after both reads succeed. If the message read throws, the new status
                // code stays in place, the status becomes Failed and the exception is rethrown.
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
