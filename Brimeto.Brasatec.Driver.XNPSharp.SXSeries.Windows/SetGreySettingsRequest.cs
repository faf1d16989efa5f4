namespace DeviceMessages
{
    using System;
    using System.IO;
    using System.ComponentModel;

    using Brimeto.Types;
    using Brimeto.Types.Devices;

    /// <summary>
    /// TaurusRequest for SET_GREY_SETTINGS
    /// </summary>
    [Request()]
    internal class SetGreySettingsRequest : DeviceRequest<SetGreySettingsRequest>
    {
        #region member variables
        /// <summary>
        /// The wire order is the camera, then a single flag that selects binary or 8-bit grey mode.
        /// </summary>
        private Sensor cameraId;
        private TBool enable;
        /// <summary>
        /// Function ID of the device function to be used to create the request or processed by the response
        /// </summary>
        public const byte RequestCode = 11;
        #endregion

        #region constructor
        /// <summary>
        /// Constructor of the function SetGreySettings in TaurusRequest
        /// </summary>
        public SetGreySettingsRequest()
        {
            // Unlike the other requests in this set, the flag defaults to false. CameraId still
            // defaults to Sensor.None and must be set before sending.
            this.cameraId = Sensor.None;
            this.enable = new TBool(false);
        }

        /// <summary>
        /// Constructor of the function SetGreySettings in TaurusRequest with parameters
        /// </summary>
        /// <param name="cameraId">Parameter of type Sensor.</param>
        /// <param name="enable">Enable/disable binary or 8-bit grey mode</param>
        public SetGreySettingsRequest(Sensor cameraId, TBool enable)
        {
            this.cameraId = cameraId;
            this.enable = enable;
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
        /// <returns cref="TBool">Enable/disable binary or 8-bit grey mode</returns>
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
                // This must equal RequestCode (11) and the response's Func_Id.
                return 11;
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
                return "SetGreySettings";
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
            // The write order must match the read order in ParseBinaryStream below.
            CalrivoSerializeRoot.WriteEnum<Sensor>(this.cameraId, writer);
            this.enable.ToBinaryStream(writer);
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
                // If either read throws, Parsed becomes ParseError and the exception propagates.
                // The camera may already hold the newly read value at that point.
                this.cameraId = (Sensor)CalrivoSerializeRoot.ReadEnum<Sensor>(reader);
                Globals.UnPack<TBool>(reader, out this.enable);
                // This is reached only after both fields have been read without error.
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
