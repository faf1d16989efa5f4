namespace DeviceMessages
{
    using System;
    using System.IO;
    using System.ComponentModel;

    using Brimeto.Types;
    using Brimeto.Types.Devices;

    /// <summary>
    /// TaurusRequest for SET_LINE_STRETCH
    /// </summary>
    [Request()]
    internal class SetLineStretchRequest : DeviceRequest<SetLineStretchRequest>
    {
        #region member variables
        /// <summary>
        /// The single-letter fields are written in declaration order: camera, enable, min high
        /// level, max low level, threshold 1, threshold 2, step. Adding or reordering fields
        /// changes the wire layout.
        /// </summary>
        private Sensor cameraId;
        private TBool enable;
        private TU32 minHighLevel;
        private TU32 maxLowLevel;
        private TU32 threshold1;
        private TU32 threshold2;
        private TU32 step;
        /// <summary>
        /// Function ID of the device function to be used to create the request or processed by the response
        /// </summary>
        public const byte RequestCode = 9;
        #endregion

        #region constructor
        /// <summary>
        /// Constructor of the function SetLineStretch in TaurusRequest
        /// </summary>
        public SetLineStretchRequest()
        {
            // With no arguments the request targets Sensor.None, with auto correction on, min high
            // level 15360, max low level 512, both thresholds 15000 and step 32. A caller must set
            // CameraId before sending.
            this.cameraId = Sensor.None;
            this.enable = new TBool(true);
            this.minHighLevel = new TU32(15360);
            this.maxLowLevel = new TU32(512);
            this.threshold1 = new TU32(15000);
            this.threshold2 = new TU32(15000);
            this.step = new TU32(32);
        }

        /// <summary>
        /// Constructor of the function SetLineStretch in TaurusRequest with parameters
        /// </summary>
        /// <param name="cameraId">Parameter of type Sensor.</param>
        /// <param name="enable">Enable/disable automatic correction</param>
        /// <param name="minHighLevel">Level below which the signal will be clipped to the low level (counts)</param>
        /// <param name="maxLowLevel">Level above which the signal will be clipped to the high level (counts)</param>
        /// <param name="threshold1">In auto mode, used as number of 8-bit pixels to clip at low and high level</param>
        /// <param name="threshold2">In auto mode, if this value is bigger than 0 then this is used instead of the min and max levels</param>
        /// <param name="step">Step size defines how coarse that number specified for min and max levels are</param>
        public SetLineStretchRequest(Sensor cameraId, TBool enable, TU32 minHighLevel, TU32 maxLowLevel, TU32 threshold1, TU32 threshold2, TU32 step)
        {
            // The arguments are stored as passed, without range checks. A max low level above the
            // min high level, or a zero step, reaches the device unchanged.
            this.cameraId = cameraId;
            this.enable = enable;
            this.minHighLevel = minHighLevel;
            this.maxLowLevel = maxLowLevel;
            this.threshold1 = threshold1;
            this.threshold2 = threshold2;
            this.step = step;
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
        /// Member variable enable of type TBool
        /// </summary>
        /// <returns cref="TBool">Enable/disable automatic correction</returns>
        public TBool Enable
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
        /// Member variable minHighLevel of type TU32
        /// </summary>
        /// <returns cref="TU32">Level below which the signal will be clipped to the low level (counts)</returns>
        public TU32 MinHighLevel
        {
            get
            {
                return this.minHighLevel;
            }
            set
            {
                this.minHighLevel = value;
            }
        }

        /// <summary>
        /// Member variable maxLowLevel of type TU32
        /// </summary>
        /// <returns cref="TU32">Level above which the signal will be clipped to the high level (counts)</returns>
        public TU32 MaxLowLevel
        {
            get
            {
                return this.maxLowLevel;
            }
            set
            {
                this.maxLowLevel = value;
            }
        }

        /// <summary>
        /// Member variable threshold1 of type TU32
        /// </summary>
        /// <returns cref="TU32">In auto mode, used as number of 8-bit pixels to clip at low and high level</returns>
        public TU32 Threshold1
        {
            get
            {
                return this.threshold1;
            }
            set
            {
                this.threshold1 = value;
            }
        }

        /// <summary>
        /// Member variable threshold2 of type TU32
        /// </summary>
        /// <returns cref="TU32">In auto mode, if this value is bigger than 0 then this is used instead of the min and max levels</returns>
        public TU32 Threshold2
        {
            get
            {
                return this.threshold2;
            }
            set
            {
                this.threshold2 = value;
            }
        }

        /// <summary>
        /// Member variable step of type TU32
        /// </summary>
        /// <returns cref="TU32">Step size defines how coarse that number specified for min and max levels are</returns>
        public TU32 Step
        {
            get
            {
                return this.step;
            }
            set
            {
                this.step = value;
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
                // This must equal RequestCode (9) and the matching response's Func_Id, so that the
                // two messages pair up.
                return 9;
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
                return "SetLineStretch";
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
                // All four message pairs in this set share interface 51 and differ only by
                // function id, 9 to 12.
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
                // A timeout of zero is passed on as is. How the caller treats zero is decided
                // outside this class.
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
            // The field order here is the wire format. ParseBinaryStream reads fields in the same
            // order, so a change on one side needs the same change on the other.
            CalrivoSerializeRoot.WriteEnum<Sensor>(this.cameraId, writer);
            this.enable.ToBinaryStream(writer);
            this.minHighLevel.ToBinaryStream(writer);
            this.maxLowLevel.ToBinaryStream(writer);
            this.threshold1.ToBinaryStream(writer);
            this.threshold2.ToBinaryStream(writer);
            this.step.ToBinaryStream(writer);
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
                // The count argument is not checked. The field sizes alone decide how many bytes
                // are consumed, and a short stream throws out of the reader.
                this.cameraId = (Sensor)CalrivoSerializeRoot.ReadEnum<Sensor>(reader);
                Globals.UnPack<TBool>(reader, out this.enable);
                Globals.UnPack<TU32>(reader, out this.minHighLevel);
                Globals.UnPack<TU32>(reader, out this.maxLowLevel);
                Globals.UnPack<TU32>(reader, out this.threshold1);
                Globals.UnPack<TU32>(reader, out this.threshold2);
                Globals.UnPack<TU32>(reader, out this.step);
                // Parsed is set only after all seven fields have been read. A partial read leaves
                // ParseError, even though the fields read before the failure have already been
                // overwritten.
                base.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                base.Parsed = ParsedStatus.Failed;
                // The status is recorded first, then the exception is rethrown so the caller still
                // sees the failure.
                throw;
            }
        }
        #endregion
    }
}
