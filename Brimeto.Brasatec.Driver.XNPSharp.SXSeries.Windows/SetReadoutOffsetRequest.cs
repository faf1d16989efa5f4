/*
 * Carries a sensor plus a column and a row offset for the readout window, and can both write and
 * read its payload. ToBinaryStream writes the sensor enum, then the column offset, then the row
 * offset, and ParseBinaryStream reads the same three items in the same order, so the two methods
 * must be changed together. It uses function code 13 on interface 51, matching its response class.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    [Request]
    internal class SetReadoutOffsetRequest : DeviceRequest<SetReadoutOffsetRequest>
    {
        private Sensor cameraId;
        private TS32 windowColumnOffset;
        private TS32 windowRowOffset;

        public SetReadoutOffsetRequest()
        {
            this.cameraId = Sensor.None;
            this.windowColumnOffset = new TS32(0);
            this.windowRowOffset = new TS32(0);
        }

        /// <summary>
        /// The parameters columnOffset and rowOffset fill windowColumnOffset and windowRowOffset;
        /// column comes before row here and in the payload.
        /// </summary>
        public SetReadoutOffsetRequest(Sensor cameraId, TS32 columnOffset, TS32 rowOffset)
        {
            this.cameraId = cameraId;
            this.windowColumnOffset = columnOffset;
            this.windowRowOffset = rowOffset;
        }

        public const byte RequestFunctionCode = 13;

        public Sensor CameraId
        {
            get
            {
                return this.cameraId;
            }
            set
            {
                this.cameraId = value;
            }
        }

        public TS32 ColumnOffset
        {
            get
            {
                return this.windowColumnOffset;
            }
            set
            {
                this.windowColumnOffset = value;
            }
        }

        public TS32 RowOffset
        {
            get
            {
                return this.windowRowOffset;
            }
            set
            {
                this.windowRowOffset = value;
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
                return RequestFunctionCode;
            }
        }

        public override string Func_Name
        {
            get
            {
                return "SetReadoutOffset";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return 51;
            }
        }

        public override TU16 DefaultTimeOut
        {
            get
            {
                return 0;
            }
        }

        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                CalrivoSerializeRoot.WriteEnum<Sensor>(cameraId, writer);
                windowColumnOffset.ToBinaryStream(writer);
                windowRowOffset.ToBinaryStream(writer);
            }
            catch (Exception exception1)
            {
                throw;
            }
        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // The sensor is read first, matching the write order in ToBinaryStream, then the
                // two offsets; if any of these reads throws, the catch marks the message Failed.
                cameraId = (Sensor)CalrivoSerializeRoot.ReadEnum<Sensor>(reader);
                // UnPack assigns through out, so the field is replaced by whatever value UnPack
                // produces rather than updated in place.
                Globals.UnPack<TS32>(reader, out windowColumnOffset);
                Globals.UnPack<TS32>(reader, out windowRowOffset);
                base.Parsed = ParsedStatus.Complete;
            }
            catch (Exception exception1)
            {
                // Parsed is set to Failed before rethrowing, so a partly read message, with some
                // fields already replaced, is flagged instead of looking complete.
                base.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
