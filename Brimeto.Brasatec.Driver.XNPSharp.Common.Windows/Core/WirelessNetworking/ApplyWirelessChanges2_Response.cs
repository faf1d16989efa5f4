/*
 * Defines the reply to function 16 on interface 253, a message with an empty body. ToBinaryStream
 * writes no bytes and ParseBinaryStream reads none, so parsing a reply only marks Parsed as
 * Complete.
 */
using System;
using Brimeto.Types.Devices;
using System.IO;
using System.ComponentModel;
using Brimeto.Types;

namespace Brimeto.Core.WirelessNetworking
{
    [Response()]
    class ApplyWirelessChanges2_Response : DeviceResponse<ApplyWirelessChanges2_Response>
    {
        /// <summary>
        /// Same value as ApplyWirelessChanges2_Request.Id, so both sides of the exchange report the
        /// same Func_Id.
        /// </summary>
        public const byte Id = 16;

        /// <summary>
        /// default constructor
        /// </summary>
        public ApplyWirelessChanges2_Response()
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
                return "ApplyWirelessChanges2";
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

        public override void ToBinaryStream(System.IO.BinaryWriter writer)
        {
        }

        #endregion

        #region IDeviceParseable<ApplyWirelessChanges2_Response> Members

        /// <summary>
        /// Consumes nothing from reader. The try block only sets Parsed, and the Failed branch
        /// follows the same pattern as the parsers that do read data.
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
