/*
 * Builds the command 16 request, which carries two TD64 values for horizontal and vertical speed,
 * set by the constructor or the properties. ToBinaryStream writes horizontal and then vertical.
 * ParseBinaryStream unpacks them in that same order before marking the message Complete. Neither
 * value is converted or range-checked.
 */
namespace DeviceMessages
{
    using System;
    using System.ComponentModel;
    using System.IO;
    using Brimeto.Types;
    using Brimeto.Types.Devices;

    [Request]
    internal class JoystickTurnRadPerSecRequest : DeviceRequest<JoystickTurnRadPerSecRequest>
    {
        public const byte CommandCode = 16;
        /// <summary>
        /// Both speeds start as default-constructed TD64 instances, and those are sent if the
        /// speeds are never set.
        /// </summary>
        private TD64 m_HSpeed = new TD64();
        private TD64 m_VSpeed = new TD64();

        public JoystickTurnRadPerSecRequest() :
            base()
        {
        }

        public JoystickTurnRadPerSecRequest(TD64 hSpeed, TD64 vSpeed)
        {
            this.m_HSpeed = hSpeed;
            this.m_VSpeed = vSpeed;
        }

        public TD64 HorizontalSpeed
        {
            get
            {
                return this.m_HSpeed;
            }
            set
            {
                this.m_HSpeed = value;
            }
        }

        public TD64 VerticalSpeed
        {
            get
            {
                return this.m_VSpeed;
            }
            set
            {
                this.m_VSpeed = value;
            }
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
                return CommandCode;
            }
        }

        public override string Func_Name
        {
            get
            {
                return "JoystickTurnRadPerSec";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return 48;
            }
        }

        public override TU16 DefaultTimeOut
        {
            get
            {
                return (TU16) (ushort) 0;
            }
        }

        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // Horizontal is written before vertical, and ParseBinaryStream relies on the same
                // order, so swapping either side swaps the axes.
                this.m_HSpeed.ToBinaryStream(writer);
                this.m_VSpeed.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                throw;
            }
        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // If the vertical read throws, the horizontal field already holds its new value.
                // Parsed is then set to Failed and the exception propagates.
                Globals.UnPack<TD64>(reader, out this.m_HSpeed);
                Globals.UnPack<TD64>(reader, out this.m_VSpeed);
                this.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                this.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
