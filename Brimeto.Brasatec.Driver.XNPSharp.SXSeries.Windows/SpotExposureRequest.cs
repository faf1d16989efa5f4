/*
 * Builds the request that sets spot exposure on one camera. It carries a Sensor and three TD64
 * values: a normalized column, a normalized row and a spot size given as a percent of the image.
 * It reports function id 12, interface 27, the name SetSpotExposure and a default timeout of 2.
 * ToBinaryStream and ParseBinaryStream use one fixed order: sensor, column, row, size. Any change
 * to one method must be made in the other. Parsing marks Parsed Complete or Failed.
 */
using Brimeto.Types;
using Brimeto.Types.Devices;
using System;
using System.IO;
using System.ComponentModel;

namespace DeviceMessages
{
    [Request]
    class SpotExposureRequest : DeviceRequest<SpotExposureRequest>
    {
        /// <summary>
        /// Func_Id returns this value.
        /// </summary>
        public const byte FunctionCode = 12;

        private Sensor cameraId;
        /// <summary>
        /// Column is sent before row. Swapping them on either side would exchange the two
        /// coordinates.
        /// </summary>
        private TD64 normalizedColumn;
        private TD64 normalizedRow;
        /// <summary>
        /// Last field in the layout.
        /// </summary>
        private TD64 spotsizePercentOfImage;

        /// <summary>
        /// The camera starts as Sensor.None, and each coordinate and the size start from a
        /// parameterless TD64.
        /// </summary>
        public SpotExposureRequest()
        {
            this.cameraId = Sensor.None;
            this.normalizedColumn = new TD64();
            this.normalizedRow = new TD64();
            this.spotsizePercentOfImage = new TD64();
        }

        /// <summary>
        /// Constructor parameters follow the wire order exactly, which keeps the constructor,
        /// properties and stream methods aligned.
        /// </summary>
        public SpotExposureRequest(
            Sensor cameraId,
            TD64 normalizedColumn,
            TD64 normalizedRow,
            TD64 spotsizePercentOfImage)
        {
            this.cameraId = cameraId;
            this.normalizedColumn = normalizedColumn;
            this.normalizedRow = normalizedRow;
            this.spotsizePercentOfImage = spotsizePercentOfImage;
        }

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

        public TD64 NormalizedColumn
        {
            get
            {
                return this.normalizedColumn;
            }
            set
            {
                this.normalizedColumn = value;
            }
        }

        public TD64 NormalizedRow
        {
            get
            {
                return this.normalizedRow;
            }
            set
            {
                this.normalizedRow = value;
            }
        }

        public TD64 SpotSizePercentOfImage
        {
            get
            {
                return this.spotsizePercentOfImage;
            }
            set
            {
                this.spotsizePercentOfImage = value;
            }
        }

        [DefaultValue(false)]
        public override bool IsInternal
        {
            get { return false; }
        }

        public override byte Func_Id
        {
            get { return FunctionCode; }
        }

        public override string Func_Name
        {
            get { return "SetSpotExposure"; }
        }

        public override byte Func_InterfaceId
        {
            get { return 27; }
        }

        public override TU16 DefaultTimeOut
        {
            get { return (ushort)2; }
        }

        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // Layout: sensor enum, then column, row and spot size as TD64 values, in that
                // order.
                CalrivoSerializeRoot.WriteEnum<Sensor>(this.cameraId, writer);
                this.normalizedColumn.ToBinaryStream(writer);
                this.normalizedRow.ToBinaryStream(writer);
                this.spotsizePercentOfImage.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                // The exception is rethrown unchanged.
                throw;
            }
        }

        /// <summary>
        /// Reads the four fields in the order ToBinaryStream writes them.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                this.cameraId = (Sensor)CalrivoSerializeRoot.ReadEnum<Sensor>(reader);
                // UnPack assigns straight into the fields through out parameters, so each field
                // changes as soon as its bytes are read.
                Globals.UnPack(reader, out this.normalizedColumn);
                Globals.UnPack(reader, out this.normalizedRow);
                Globals.UnPack(reader, out this.spotsizePercentOfImage);
                // Set only when all four reads succeed.
                this.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // Fields read before the failing one keep their new values, so after a failure the
                // object can mix new and old data.
                this.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
