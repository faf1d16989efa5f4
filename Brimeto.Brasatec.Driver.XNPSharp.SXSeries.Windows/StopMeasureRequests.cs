/*
 * Defines the StopMeasure request/response pair on interface 0x05, with id 0x05. Neither message
 * has a body: serialization writes nothing and parsing reads nothing. Both report a DefaultTimeOut
 * of 0 and are not internal.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    [Request]
    class StopMeasureRequest : DeviceRequest<StopMeasureRequest>
    {
        /// <summary>
        /// The response below uses the same value 0x05, keeping request and response ids equal.
        /// </summary>
        public const byte StopMeasureId = 0x05;
        public StopMeasureRequest() : base() { }

        [DefaultValue(false)]
        public override bool IsInternal
        {
            get
            {
                return false;
            }
        }
        #region IDeviceRequestResponse Members

        public override byte Func_Id { get { return StopMeasureId; } }

        public override String Func_Name { get { return "StopMeasure"; } }

        public override byte Func_InterfaceId { get { return 0x05; } }

        public override TU16 DefaultTimeOut { get { return 0; } }

        /// <summary>
        /// No parameters are sent, so the request body is empty.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer) { }

        /// <summary>
        /// No bytes are consumed whatever count is. The catch records Failed before rethrowing, so
        /// callers can check Parsed even after an exception.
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

    [Response]
    class StopMeasureResponse : DeviceResponse<StopMeasureResponse>
    {
        /// <summary>
        /// This matches StopMeasureId.
        /// </summary>
        public const byte StopMeasureResponseId = 0x05;
        public StopMeasureResponse() : base() { }

        [DefaultValue(false)]
        public override bool IsInternal
        {
            get
            {
                return false;
            }
        }
        #region IDeviceRequestResponse Members

        public override byte Func_Id { get { return StopMeasureResponseId; } }

        public override String Func_Name { get { return "StopMeasure"; } }

        public override byte Func_InterfaceId { get { return 0x05; } }

        public override TU16 DefaultTimeOut { get { return 0; } }

        /// <summary>
        /// The response carries no data, so nothing is written.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer) { }

        /// <summary>
        /// Parsing only records success because there is nothing to decode.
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
