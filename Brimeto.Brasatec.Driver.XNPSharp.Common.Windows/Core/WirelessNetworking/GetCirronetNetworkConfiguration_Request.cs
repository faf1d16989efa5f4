/*
 * Parameterless request for function 10 on interface 253. It writes and reads no payload. The
 * network number and lockout key it asks for come back in
 * GetCirronetNetworkConfiguration_Response, which has the same Id; the setting counterpart uses Id
 * 11.
 */
using System;
using Brimeto.Types.Devices;
using System.IO;
using System.ComponentModel;
using Brimeto.Types;

namespace Brimeto.Core.WirelessNetworking
{
    [Request()]
    class GetCirronetNetworkConfiguration_Request : DeviceRequest<GetCirronetNetworkConfiguration_Request>
    {
        /// <summary>
        /// Paired with the response's Id of 10. SetCirronetNetworkConfiguration uses 11.
        /// </summary>
        public const byte Id = 10;

        /// <summary>
        /// default constructor
        /// </summary>
        public GetCirronetNetworkConfiguration_Request()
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
                return "GetCirronetNetworkConfiguration";
            }
        }

        public override byte Func_InterfaceId
        {
            get { return 253; }
        }
        /// <summary>
        /// Same timeout value, 2, as the other messages here.
        /// </summary>
        public override TU16 DefaultTimeOut
        {
            get
            {
                return (TU16)(ushort)2;
            }
        }

        #region IDeviceTypeSerializable Members

        /// <summary>
        /// Zero-byte payload: the request carries no fields.
        /// </summary>
        public override void ToBinaryStream(System.IO.BinaryWriter writer)
        {
        }

        #endregion

        #region IDeviceParseable<GetCirronetNetworkConfiguration_Request> Members

        /// <summary>
        /// With nothing to read, the try block only records Complete in Parsed.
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
