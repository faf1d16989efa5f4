/*
 * Describes a laser-error event sent by the device, with id 0x01 on interface 0x05. It has no
 * payload, so ToBinaryStream writes nothing and ParseBinaryStream reads nothing.
 */
using System;
using System.ComponentModel;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    /// <summary>
    /// Laser event that indicates a problem of Laser operation.
    /// </summary>
    [DeviceEvent]
    class LaserErrorEvent : DeviceEventFromServer<LaserErrorEvent>
    {
        public const byte LaserErrorEventId = 0x01;

        public LaserErrorEvent() : base() { }

        [DefaultValue(false)]
        public override bool IsInternal
        {
            get
            {
                return false;
            }
        }
        #region IDeviceRequestResponse Members

        public override byte Func_Id { get { return LaserErrorEventId; } }

        public override String Func_Name { get { return "LaserError"; } }

        public override byte Func_InterfaceId { get { return 0x05; } }

        public override void ToBinaryStream(System.IO.BinaryWriter writer) { }

        /// <summary>
        /// No bytes are read whatever count is, and Parsed is set to Complete. The catch marks
        /// Failed and rethrows, so the caller gets both the status and the original exception.
        /// </summary>
        public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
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
