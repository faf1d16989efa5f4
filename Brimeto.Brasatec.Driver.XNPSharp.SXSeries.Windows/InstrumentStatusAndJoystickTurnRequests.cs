/*
 * Defines messages on interface 14 that start instrument status (command 20) and stop it (command
 * 21), and an obsolete joystick turn (command 22) that sends two TS8 speeds. Each request shares
 * its CommandId and Func_Name with its response class. StartInstrumentStatusRequest2 carries an
 * InstrumentStatusMode written through CalrivoSerializeRoot. JoystickTurnRequest2 carries a
 * horizontal and then a vertical speed. Every other class here has an empty payload. Parsing reads
 * fields in the order they are written and sets the base Parsed status to Complete, or to Failed
 * before rethrowing.
 */
namespace DeviceMessages
{
    using System;
    using System.IO;
    using System.ComponentModel;
    using Brimeto.Types;
    using Brimeto.Types.Devices;

    [Request]
    internal class StartInstrumentStatusRequest2 : DeviceRequest<StartInstrumentStatusRequest2>
    {
        /// <summary>
        /// Mode sent with the start command, and the only field in this message's body.
        /// </summary>
        private InstrumentStatusMode mode;
        public const byte CommandId = 20;

        public StartInstrumentStatusRequest2()
        {
            // Assigning 0 gives the enum's zero value, whichever member that is, until a mode is
            // supplied.
            this.mode = 0;
        }

        public StartInstrumentStatusRequest2(InstrumentStatusMode mode)
        {
            this.mode = mode;
        }

        public InstrumentStatusMode Mode
        {
            get
            {
                return this.mode;
            }
            set
            {
                this.mode = value;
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

        /// <summary>
        /// CommandId 20 matches StartInstrumentStatusResponse2, which is how the reply is paired
        /// with this request.
        /// </summary>
        public override byte Func_Id
        {
            get
            {
                return CommandId;
            }
        }

        public override string Func_Name
        {
            get
            {
                return "StartInstrumentStatus";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return 14;
            }
        }

        public override TU16 DefaultTimeOut
        {
        get {
            // Every message in this file uses a timeout of 0, unlike the value of 5 used by
            // SetActiveDrTarget.
            return (TU16)0;
        }
        }

        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
            // The enum's byte width is set by CalrivoSerializeRoot and must match what the device
            // reads for mode.
            CalrivoSerializeRoot.WriteEnum<InstrumentStatusMode>(this.mode, writer);
        }
            catch (Exception exc_1)
            {
                throw;
            }
        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // Reads through the same helper that wrote the mode, so the widths agree. The cast
                // turns the helper's result back into InstrumentStatusMode.
                this.mode = (InstrumentStatusMode)CalrivoSerializeRoot.ReadEnum<InstrumentStatusMode>(reader);
                base.Parsed = ParsedStatus.Complete;
            }
            catch (Exception exc_1)
            {
                base.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }

    [Response]
    internal class StartInstrumentStatusResponse2 : DeviceResponse<StartInstrumentStatusResponse2>
    {
        public const byte CommandId = 20;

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
                return CommandId;
            }
        }

        public override string Func_Name
        {
            get
            {
                return "StartInstrumentStatus";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return 14;
            }
        }

        public override TU16 DefaultTimeOut
        {
        get {
            return (TU16)0;
        }
        }

        /// <summary>
        /// The start acknowledgement has no payload.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
            base.Parsed = ParsedStatus.Complete;
        }
            catch (Exception exc_1)
            {
                base.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }

    [Request]
    internal class StopInstrumentStatusRequest2 : DeviceRequest<StopInstrumentStatusRequest2>
    {
        /// <summary>
        /// The stop request carries no mode or other field. CommandId 21 pairs it with
        /// StopInstrumentStatusResponse2.
        /// </summary>
        public const byte CommandId = 21;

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
                return CommandId;
            }
        }

        public override string Func_Name
        {
            get
            {
                return "StopInstrumentStatus";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return 14;
            }
        }

        public override TU16 DefaultTimeOut
        {
        get {
            return (TU16)0;
        }
        }

        /// <summary>
        /// Nothing follows the ids for the stop command.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
            base.Parsed = ParsedStatus.Complete;
        }
            catch (Exception exc_1)
            {
                base.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }

    [Response]
    internal class StopInstrumentStatusResponse2 : DeviceResponse<StopInstrumentStatusResponse2>
    {
        public const byte CommandId = 21;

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
                return CommandId;
            }
        }

        public override string Func_Name
        {
            get
            {
                return "StopInstrumentStatus";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return 14;
            }
        }

        public override TU16 DefaultTimeOut
        {
        get {
            return (TU16)0;
        }
        }

        public override void ToBinaryStream(BinaryWriter writer)
        {
        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
            // Marks the response Complete without consuming any bytes from the reader.
            base.Parsed = ParsedStatus.Complete;
        }
            catch (Exception exc_1)
            {
                base.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }

    /// <summary>
    /// Marked Obsolete, so any use of this class, like its response, produces a compiler warning.
    /// </summary>
    [Obsolete]
    [Request]
    internal class JoystickTurnRequest2 : DeviceRequest<JoystickTurnRequest2>
    {
        /// <summary>
        /// Horizontal and vertical speeds are held as TS8 values and sent in that order.
        /// </summary>
        private TS8 horizontalSpeed;
        private TS8 verticalSpeed;
        public const byte CommandId = 22;

        public JoystickTurnRequest2()
        {
            // Both speeds start as new TS8 instances, so a default request still has values to
            // write.
            this.horizontalSpeed = new TS8();
            this.verticalSpeed = new TS8();
        }

        public JoystickTurnRequest2(TS8 hSpeed, TS8 vSpeed)
        {
            this.horizontalSpeed = hSpeed;
            this.verticalSpeed = vSpeed;
        }

        public TS8 HorizontalSpeed
        {
            get
            {
                return this.horizontalSpeed;
            }
            set
            {
                this.horizontalSpeed = value;
            }
        }

        public TS8 VerticalSpeed
        {
            get
            {
                return this.verticalSpeed;
            }
            set
            {
                this.verticalSpeed = value;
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
                return CommandId;
            }
        }

        public override string Func_Name
        {
            get
            {
                return "JoystickTurn";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return 14;
            }
        }

        public override TU16 DefaultTimeOut
        {
        get {
            return (TU16)0;
        }
        }

        /// <summary>
        /// Writes the horizontal speed and then the vertical speed, each through its
        /// DeviceValueType serializer. ParseBinaryStream must unpack them in the same order, or the
        /// two axes would be swapped.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
            ((DeviceValueType)this.horizontalSpeed).ToBinaryStream(writer);
                ((DeviceValueType)this.verticalSpeed).ToBinaryStream(writer);
            }
            catch (Exception exc_1)
            {
                throw;
            }
        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
            // The horizontal value is unpacked first to match the write order.
            Globals.UnPack<TS8>(reader, out this.horizontalSpeed);
                Globals.UnPack<TS8>(reader, out this.verticalSpeed);
                base.Parsed = ParsedStatus.Complete;
            }
            catch (Exception exc_1)
            {
                base.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }

    [Obsolete]
    [Response]
    internal class JoystickTurnResponse2 : DeviceResponse<JoystickTurnResponse2>
    {
        public const byte CommandId = 22;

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
                return CommandId;
            }
        }

        public override string Func_Name
        {
            get
            {
                return "JoystickTurn";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return 14;
            }
        }

        public override TU16 DefaultTimeOut
        {
        get {
            return (TU16)0;
        }
        }

        public override void ToBinaryStream(BinaryWriter writer)
        {
        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
            // The joystick acknowledgement has no body, so parsing only sets the status.
            base.Parsed = ParsedStatus.Complete;
        }
            catch (Exception exc_1)
            {
                base.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
