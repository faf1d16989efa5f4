/*
 * Defines the StartMeasure request/response pair on interface 0x05, with id 0x01. Neither message
 * carries a body: writing emits no bytes, and parsing reads none before marking the message
 * Complete. Both report a DefaultTimeOut of 0 and are not internal.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    [Request]
    class StartMeasureRequest : DeviceRequest<StartMeasureRequest>
    {
        /// <summary>
        /// The response class below uses the same value 0x01, as every request/response pair in
        /// these files does.
        /// </summary>
        public const byte StartMeasureId = 0x01;
        public StartMeasureRequest() : base() { }

        [DefaultValue(false)]
        public override bool IsInternal
        {
            get
            {
                return false;
            }
        }

        public override byte Func_Id { get { return StartMeasureId; } }

        public override String Func_Name { get { return "StartMeasure"; } }

        public override byte Func_InterfaceId { get { return 0x05; } }

        public override TU16 DefaultTimeOut { get { return 0; } }

        /// <summary>
        /// The request has no parameters, so the serialized body is empty.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer) { }

        /// <summary>
        /// count is ignored because there is no payload to read. On failure the status is set to
        /// Failed before the exception is rethrown.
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
    }

    [Response]
    class StartMeasureResponse : DeviceResponse<StartMeasureResponse>
    {
        /// <summary>
        /// This matches StartMeasureId, the id of the request this response belongs to.
        /// </summary>
        public const byte StartMeasureResponseId = 0x01;
        public StartMeasureResponse() : base() { }

        [DefaultValue(false)]
        public override bool IsInternal
        {
            get
            {
                return false;
            }
        }
        #region IDeviceRequestResponse Members

        public override byte Func_Id { get { return StartMeasureResponseId; } }

        public override String Func_Name { get { return "StartMeasure"; } }

        public override byte Func_InterfaceId { get { return 0x05; } }

        public override TU16 DefaultTimeOut { get { return 0; } }

        public override void ToBinaryStream(BinaryWriter writer) { }

        /// <summary>
        /// A response needs no data beyond its identity, so parsing only records success.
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
