/*
 * Parameterless request for function 9 on interface 253, with an empty payload in both
 * serialization methods. ParseBinaryStream only marks the object Complete. The state value itself
 * arrives in GetInterfaceState_Response under the same Id.
 */
using System;
using Brimeto.Types.Devices;
using System.IO;
using System.ComponentModel;
using Brimeto.Types;

namespace Brimeto.Core.WirelessNetworking
{
    [Request()]
    class GetInterfaceState_Request : DeviceRequest<GetInterfaceState_Request>
    {
        /// <summary>
        /// Matches GetInterfaceState_Response.Id.
        /// </summary>
        public const byte Id = 9;

        /// <summary>
        /// default constructor
        /// </summary>
        public GetInterfaceState_Request()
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
                return "GetInterfaceState";
            }
        }

        /// <summary>
        /// Same interface id, 253, as the other wireless messages.
        /// </summary>
        public override byte Func_InterfaceId
        {
            get { return 253; }
        }
        public override TU16 DefaultTimeOut
        {
            get
            {
                return (TU16)(ushort)2;
            }
        }

        #region IDeviceTypeSerializable Members

        /// <summary>
        /// Nothing to send: the request has no fields.
        /// </summary>
        public override void ToBinaryStream(System.IO.BinaryWriter writer)
        {
        }

        #endregion

        #region IDeviceParseable<GetInterfaceState_Request> Members

        /// <summary>
        /// No bytes are read. Parsed becomes Complete on the normal path, and Failed only if an
        /// exception escapes the try block.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }

        #endregion
    }
}
