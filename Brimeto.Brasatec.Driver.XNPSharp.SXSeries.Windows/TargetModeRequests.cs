/*
 * Defines the SetTargetMode request/response pair on interface 0x05, with id 0x02. The request
 * carries one TargetMode enum, written and read through CalrivoSerializeRoot. The response has no
 * body and only marks itself parsed. Both report a DefaultTimeOut of 0 and are not internal.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    [Request]
    class SetTargetModeRequest : DeviceRequest<SetTargetModeRequest>
    {
        /// <summary>
        /// The response below uses the same 0x02, as each request/response pair in these files
        /// shares its id.
        /// </summary>
        public const byte SetTargetModeId = 0x02;
        private TargetMode _targetMode;

        /// <summary>
        /// global:: picks the enum type, because inside this class TargetMode refers to the
        /// property of that name.
        /// </summary>
        public SetTargetModeRequest() : base() { _targetMode = global::TargetMode.Default; }

        /// <summary>
        /// Lets the caller choose the mode to send. The parameterless constructor uses
        /// TargetMode.Default.
        /// </summary>
        public SetTargetModeRequest(TargetMode targetMode) : base() { _targetMode = targetMode; }

        /// <summary>
        /// The value set here is what ToBinaryStream writes. After parsing, it holds the mode
        /// decoded from the stream.
        /// </summary>
        public TargetMode TargetMode { get => _targetMode; set => _targetMode = value; }

        [DefaultValue(false)]
        public override bool IsInternal
        {
            get
            {
                return false;
            }
        }
        #region IDeviceRequestResponse Members

        public override byte Func_Id { get { return SetTargetModeId; } }

        public override String Func_Name { get { return "SetTargetMode"; } }

        public override byte Func_InterfaceId { get { return 0x05; } }

        public override TU16 DefaultTimeOut { get { return 0; } }

        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // The body is a single TargetMode enum written by CalrivoSerializeRoot.
                // ParseBinaryStream must read it back with the matching ReadEnum so both sides
                // agree on the layout.
                CalrivoSerializeRoot.WriteEnum<TargetMode>(_targetMode, writer);
            }
            catch (Exception)
            {
                // The exception is rethrown as is, and nothing else is recorded on the write path.
                throw;
            }
        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // The field is only replaced when ReadEnum returns, so a failed read keeps the
                // earlier value. Parsed then stays Failed because the catch sets it.
                _targetMode = (TargetMode)CalrivoSerializeRoot.ReadEnum<TargetMode>(reader);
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
    class SetTargetModeResponse : DeviceResponse<SetTargetModeResponse>
    {
        /// <summary>
        /// This matches SetTargetModeId.
        /// </summary>
        public const byte SetTargetModeResponseId = 0x02;
        public SetTargetModeResponse() : base() { }

        [DefaultValue(false)]
        public override bool IsInternal
        {
            get
            {
                return false;
            }
        }
        #region IDeviceRequestResponse Members

        public override byte Func_Id { get { return SetTargetModeResponseId; } }

        public override String Func_Name { get { return "SetTargetMode"; } }

        public override byte Func_InterfaceId { get { return 0x05; } }

        public override TU16 DefaultTimeOut { get { return 0; } }

        /// <summary>
        /// The response has no data, so nothing is written.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer) { }

        /// <summary>
        /// count is ignored because the response body is empty. Any exception sets Failed and is
        /// rethrown.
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
