namespace DeviceMessages
{
    using System;
    using System.IO;
    using System.ComponentModel;

    using Brimeto.Types;
    using Brimeto.Types.Devices;

    /// <summary>
    /// TaurusRequest for SET_CROP_AND_SCALE_CONFIGURATION
    /// </summary>
    [Request()]
    internal class SetCropAndScaleConfigurationRequest : DeviceRequest<SetCropAndScaleConfigurationRequest>
    {
        #region member variables
        /// <summary>
        /// The wire order is camera, a signed 32-bit enable, then five unsigned 64-bit values:
        /// scale factor, crop start column, crop start row, crop width and crop height. Enable is a
        /// TS32 rather than a TBool, so it takes a full 32-bit integer on the wire.
        /// </summary>
        private Sensor cameraId;
        private TS32 enable;
        private TU64 scaleFactor;
        private TU64 cropStartColumn;
        private TU64 cropStartRow;
        private TU64 cropWidth;
        private TU64 cropHeight;
        /// <summary>
        /// Function ID of the device function to be used to create the request or processed by the response
        /// </summary>
        public const byte RequestCode = 12;
        #endregion

        #region constructor
        /// <summary>
        /// Constructor of the function SetCropAndScaleConfiguration in TaurusRequest
        /// </summary>
        public SetCropAndScaleConfigurationRequest()
        {
            // The defaults are enable 0, scale factor 1, and a crop window starting at 0,0 that is
            // 640 by 480 pixels. CameraId must be set before sending.
            this.cameraId = Sensor.None;
            this.enable = new TS32(0);
            this.scaleFactor = new TU64(1);
            this.cropStartColumn = new TU64(0);
            this.cropStartRow = new TU64(0);
            this.cropWidth = new TU64(640);
            this.cropHeight = new TU64(480);
        }

        /// <summary>
        /// Constructor of the function SetCropAndScaleConfiguration in TaurusRequest with parameters
        /// </summary>
        /// <param name="cameraId">Parameter of type Sensor.</param>
        /// <param name="enable">Enable/disable scaling and cropping feature, internal default value: -1</param>
        /// <param name="scaleFactor">combination of scale factor, default=1, internal default value: 0</param>
        /// <param name="cropStartColumn">Horizontal start position in pixels of crop window after scaling, default=0, internal default value: 0</param>
        /// <param name="cropStartRow">Vertical start position in pixels of crop window after scaling, default=0, internal default value: 0</param>
        /// <param name="cropWidth">Horizontal size in pixels of crop window after scaling, default=640, internal default value: 0</param>
        /// <param name="cropHeight">Vertical size in pixels of crop window after scaling, default=480, internal default value: 0</param>
        public SetCropAndScaleConfigurationRequest(Sensor cameraId, TS32 enable, TU64 scaleFactor, TU64 cropStartColumn, TU64 cropStartRow, TU64 cropWidth, TU64 cropHeight)
        {
            // The arguments are stored without checks. For example, a start column of 600 with a
            // width of 640 is sent unchanged, even though the window then reaches column 1240.
            this.cameraId = cameraId;
            this.enable = enable;
            this.scaleFactor = scaleFactor;
            this.cropStartColumn = cropStartColumn;
            this.cropStartRow = cropStartRow;
            this.cropWidth = cropWidth;
            this.cropHeight = cropHeight;
        }
        #endregion

        #region member properties
        /// <summary>
        /// Member variable cameraId of type Sensor
        /// </summary>
        /// <returns cref="Sensor">Sensor</returns>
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

        /// <summary>
        /// Member variable enable of type TS32
        /// </summary>
        /// <returns cref="TS32">Enable/disable scaling and cropping feature, internal default value: -1</returns>
        public TS32 Enable
        {
            get
            {
                return this.enable;
            }
            set
            {
                this.enable = value;
            }
        }

        /// <summary>
        /// Member variable scaleFactor of type TU64
        /// </summary>
        /// <returns cref="TU64">combination of scale factor, default=1, internal default value: 0</returns>
        public TU64 ScaleFactor
        {
            get
            {
                return this.scaleFactor;
            }
            set
            {
                this.scaleFactor = value;
            }
        }

        /// <summary>
        /// Member variable cropStartColumn of type TU64
        /// </summary>
        /// <returns cref="TU64">Horizontal start position in pixels of crop window after scaling, default=0, internal default value: 0</returns>
        public TU64 CropStartColumn
        {
            get
            {
                return this.cropStartColumn;
            }
            set
            {
                this.cropStartColumn = value;
            }
        }

        /// <summary>
        /// Member variable cropStartRow of type TU64
        /// </summary>
        /// <returns cref="TU64">Vertical start position in pixels of crop window after scaling, default=0, internal default value: 0</returns>
        public TU64 CropStartRow
        {
            get
            {
                return this.cropStartRow;
            }
            set
            {
                this.cropStartRow = value;
            }
        }

        /// <summary>
        /// Member variable cropWidth of type TU64
        /// </summary>
        /// <returns cref="TU64">Horizontal size in pixels of crop window after scaling, default=640, internal default value: 0</returns>
        public TU64 CropWidth
        {
            get
            {
                return this.cropWidth;
            }
            set
            {
                this.cropWidth = value;
            }
        }

        /// <summary>
        /// Member variable cropHeight of type TU64
        /// </summary>
        /// <returns cref="TU64">Vertical size in pixels of crop window after scaling, default=480, internal default value: 0</returns>
        public TU64 CropHeight
        {
            get
            {
                return this.cropHeight;
            }
            set
            {
                this.cropHeight = value;
            }
        }

        /// <summary>
        /// Returns false as IsInternal is not applicable for TaurusRequest
        /// </summary>
        /// <returns cref="System.Boolean">false as IsInternal is not applicable for TaurusRequest</returns>
        [DefaultValue(false)]
        public override bool IsInternal
        {
            get
            {
                return false;
            }
        }

        /// <summary>
        /// Returns the function Id of the TaurusRequest
        /// </summary>
        /// <returns cref="System.Byte">Function Id of the TaurusRequest</returns>
        public override byte Func_Id
        {
            get
            {
                // This must equal RequestCode (12) and the response's Func_Id.
                return 12;
            }
        }

        /// <summary>
        /// Returns the function name of the TaurusRequest
        /// </summary>
        /// <returns cref="System.String">Function name of the TaurusRequest</returns>
        public override String Func_Name
        {
            get
            {
                return "SetCropAndScaleConfiguration";
            }
        }

        /// <summary>
        /// Returns the interface Id of the TaurusRequest
        /// </summary>
        /// <returns cref="System.Byte">Interface Id of the TaurusRequest</returns>
        public override byte Func_InterfaceId
        {
            get
            {
                return 51;
            }
        }

        /// <summary>
        /// Returns the default time out for the TaurusRequest
        /// </summary>
        /// <returns cref="TU16">Default time out for the TaurusRequest</returns>
        public override TU16 DefaultTimeOut
        {
            get
            {
                return 0;
            }
        }
        #endregion

        #region serialization
        /// <summary>
        /// Writes the parameters of the request to the stream
        /// </summary>
        /// <param name="writer">Target writer</param>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            // The write order must match the read order in ParseBinaryStream below. Each TU64 is
            // written through its own ToBinaryStream.
            CalrivoSerializeRoot.WriteEnum<Sensor>(this.cameraId, writer);
            this.enable.ToBinaryStream(writer);
            this.scaleFactor.ToBinaryStream(writer);
            this.cropStartColumn.ToBinaryStream(writer);
            this.cropStartRow.ToBinaryStream(writer);
            this.cropWidth.ToBinaryStream(writer);
            this.cropHeight.ToBinaryStream(writer);
        }

        /// <summary>
        /// Reads the parameters of the request from the stream
        /// </summary>
        /// <param name="reader">Source reader</param>
        /// <param name="count">Number of bytes available</param>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // The count argument is not checked against the expected size of the fields. A
                // short stream throws out of the reader.
                this.cameraId = (Sensor)CalrivoSerializeRoot.ReadEnum<Sensor>(reader);
                Globals.UnPack<TS32>(reader, out this.enable);
                Globals.UnPack<TU64>(reader, out this.scaleFactor);
                Globals.UnPack<TU64>(reader, out this.cropStartColumn);
                Globals.UnPack<TU64>(reader, out this.cropStartRow);
                Globals.UnPack<TU64>(reader, out this.cropWidth);
                Globals.UnPack<TU64>(reader, out this.cropHeight);
                // This is reached only after all seven fields have been read. On failure, the
                // fields read before the error keep their new values.
                base.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                base.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
        #endregion
    }
}
