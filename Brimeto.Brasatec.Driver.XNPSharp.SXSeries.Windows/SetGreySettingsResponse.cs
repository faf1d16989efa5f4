namespace DeviceMessages
{
    using System;
    using System.IO;
    using System.ComponentModel;

    using Brimeto.Types;
    using Brimeto.Types.Devices;

    /// <summary>
    /// TaurusResponse for SET_GREY_SETTINGS
    /// </summary>
    [Response()]
    internal class SetGreySettingsResponse : DeviceResponse<SetGreySettingsResponse>
    {
        #region member variables
        /// <summary>
        /// Function ID of the device function to be used to create the request or processed by the response
        /// </summary>
        public const byte RequestCode = 11;
        #endregion

        #region constructor
        /// <summary>
        /// Constructor of the function SetGreySettings in TaurusResponse
        /// </summary>
        public SetGreySettingsResponse()
        {
        }
        #endregion

        #region member properties
        /// <summary>
        /// Returns false, as IsInternal is not applicable for TaurusResponse
        /// </summary>
        /// <returns cref="System.Boolean">false, as IsInternal is not applicable for TaurusResponse</returns>
        [DefaultValue(false)]
        public override bool IsInternal
        {
            get
            {
                return false;
            }
        }

        /// <summary>
        /// Returns the function Id of the TaurusResponse
        /// </summary>
        /// <returns cref="System.Byte">Function Id of the TaurusResponse</returns>
        public override byte Func_Id
        {
            get
            {
                // This id must stay 11 to pair with SetGreySettingsRequest.
                return 11;
            }
        }

        /// <summary>
        /// Returns the function name of the TaurusResponse
        /// </summary>
        /// <returns cref="System.String">Function name of the TaurusResponse</returns>
        public override String Func_Name
        {
            get
            {
                return "SetGreySettings";
            }
        }

        /// <summary>
        /// Returns the interface Id of the TaurusResponse
        /// </summary>
        /// <returns cref="System.Byte">Interface Id of the TaurusResponse</returns>
        public override byte Func_InterfaceId
        {
            get
            {
                return 51;
            }
        }

        /// <summary>
        /// Returns the default time out for the TaurusResponse
        /// </summary>
        /// <returns cref="TU16">Default time out for the TaurusResponse</returns>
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
        /// The response carries no parameters
        /// </summary>
        /// <param name="writer">Target writer</param>
        public override void ToBinaryStream(BinaryWriter writer)
        {
        }

        /// <summary>
        /// Marks the response as parsed
        /// </summary>
        /// <param name="reader">Source reader</param>
        /// <param name="count">Number of bytes available</param>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // The reply carries no body. Only the status is set, and count is ignored.
                base.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // This keeps failure reporting the same as in the request classes. The caller
                // still receives the rethrown exception.
                base.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
        #endregion
    }
}
