namespace DeviceMessages
{
    using System;
    using System.IO;
    using System.ComponentModel;

    using Brimeto.Types;
    using Brimeto.Types.Devices;

    /// <summary>
    /// TaurusRequest for SET_CONTRAST_SETTING
    /// </summary>
    [Request()]
    internal class SetContrastSettingRequest : DeviceRequest<SetContrastSettingRequest>
    {
        #region member variables
        /// <summary>
        /// The wire order is camera, enable, then a signed 32-bit contrast. Unlike the other fields
        /// in this set, contrast is signed and so may be negative.
        /// </summary>
        private Sensor cameraId;
        private TBool enable;
        private TS32 contrast;
        /// <summary>
        /// Function ID of the device function to be used to create the request or processed by the response
        /// </summary>
        public const byte RequestCode = 10;
        #endregion

        #region constructor
        /// <summary>
        /// Constructor of the function SetContrastSetting in TaurusRequest
        /// </summary>
        public SetContrastSettingRequest()
        {
            // The defaults are Sensor.None with adjustment enabled and a contrast of 0. CameraId
            // must be set before sending.
            this.cameraId = Sensor.None;
            this.enable = new TBool(true);
            this.contrast = new TS32(0);
        }

        /// <summary>
        /// Constructor of the function SetContrastSetting in TaurusRequest with parameters
        /// </summary>
        /// <param name="cameraId">Parameter of type Sensor.</param>
        /// <param name="enable">Enable/disable adjustment of the contrast</param>
        /// <param name="contrast">Grey level of pixel that has been saturated</param>
        public SetContrastSettingRequest(Sensor cameraId, TBool enable, TS32 contrast)
        {
            this.cameraId = cameraId;
            this.enable = enable;
            this.contrast = contrast;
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
        /// <returns cref="TBool">Enable/disable adjustment of the contrast</returns>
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
        /// Member variable contrast of type TS32
        /// </summary>
        /// <returns cref="TS32">Grey level of pixel that has been saturated</returns>
        public TS32 Contrast
        {
            get
            {
                return this.contrast;
            }
            set
            {
                this.contrast = value;
            }
        }

        /// <summary>
        /// Returns false, as IsInternal is not applicable for TaurusRequest
        /// </summary>
        /// <returns cref="System.Boolean">false, as IsInternal is not applicable for TaurusRequest</returns>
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
                // This must equal RequestCode (10) and the response's Func_Id.
                return 10;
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
                return "SetContrastSetting";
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
            // No ParseBinaryStream override is defined for this request. Reading it back falls to
            // the base class, unlike the other requests in this set.
            CalrivoSerializeRoot.WriteEnum<Sensor>(this.cameraId, writer);
            this.enable.ToBinaryStream(writer);
            // The contrast is written last. Any field added later must follow it to keep the
            // existing layout intact.
            this.contrast.ToBinaryStream(writer);
        }
        #endregion
    }
}
