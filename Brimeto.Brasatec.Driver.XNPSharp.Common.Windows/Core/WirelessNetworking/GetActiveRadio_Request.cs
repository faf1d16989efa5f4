/*
 * Query message for function 14 on interface 253 that takes no parameters. Both serialization
 * methods handle an empty payload, so ParseBinaryStream only sets Parsed to Complete. The list of
 * radios comes back in GetActiveRadio_Response, which shares Id 14.
 */
using System;
using Brimeto.Types.Devices;
using System.IO;
using System.ComponentModel;
using Brimeto.Types;

namespace Brimeto.Core.WirelessNetworking
{
    [Request()]
    class GetActiveRadio_Request : DeviceRequest<GetActiveRadio_Request>
    {
        /// <summary>
        /// Equal to GetActiveRadio_Response.Id. SetActiveRadio uses the neighbouring 13.
        /// </summary>
        public const byte Id = 14;

        /// <summary>
        /// default constructor
        /// </summary>
        public GetActiveRadio_Request()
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
                return "GetActiveRadio";
            }
        }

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
        /// There are no parameters, so nothing is written and the payload is zero bytes long.
        /// </summary>
        public override void ToBinaryStream(System.IO.BinaryWriter writer)
        {
        }

        #endregion

        #region IDeviceParseable<GetActiveRadio_Request> Members

        /// <summary>
        /// Reads nothing. On the normal path, Complete is set unconditionally.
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
