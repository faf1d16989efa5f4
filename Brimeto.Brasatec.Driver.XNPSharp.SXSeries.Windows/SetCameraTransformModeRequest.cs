using System;
using Brimeto.Types;
using System.ComponentModel;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    /// <summary>
    /// Request carrying a single Mode value, serialized as an enum.
    /// </summary>
    [Brimeto.Types.Request]
    internal class SetCameraTransformModeRequest : DeviceRequest<SetCameraTransformModeRequest>
    {
        #region Fields
        /// <summary>
        /// The only payload; its wire size follows CalrivoSerializeRoot's enum encoding.
        /// </summary>
        Mode mode;
        #endregion

        #region FunctionID
        /// <summary>
        /// Code 32 must match SetCameraTransformModeResponse.CommandCode.
        /// </summary>
        public const byte CommandCode = 32;
        /// <summary>
        /// The constructor with the default value
        /// </summary>
        public SetCameraTransformModeRequest()
            : base()
        {
            // The default is the enum's zero value, which is sent if Mode is not set.
            mode = new Mode();
        }

        /// <summary>
        /// The constructor with all parameters initialized
        /// </summary>
        /// <param name="mode">The camera transform mode</param>
        public SetCameraTransformModeRequest(Mode mode)
            : base()
        {
            // Stored as passed; no check that the value is a defined member.
            this.mode = mode;
        }   
        #endregion

        #region Parameters
        /// <summary>
        /// The camera transform mode
        /// </summary>
        public Mode Mode
        {
            get { return mode; }
            set { mode = value; }
        }
    #endregion

        #region Properties
        /// <summary>
        /// Set this property if the request is only for internal use
        /// </summary>
        [DefaultValue(false)]
        public override bool IsInternal
        {
            get { return false; }
        }

        /// <summary>
        /// Function Id
        /// </summary>
        public override byte Func_Id
        {
            get { return SetCameraTransformModeRequest.CommandCode; }
        }

        /// <summary>
        /// Function name
        /// </summary>
        public override string Func_Name
        {
            get { return "SetCameraTransformMode"; }
        }

        /// <summary>
        /// Interface Id. (Which bus is used for transmitting the frame.)
        /// </summary>
            public override byte Func_InterfaceId
        {
            get { return 48; }
        }

        /// <summary>
        /// Timeout value in milliseconds
        /// </summary>
            public override TU16 DefaultTimeOut
        {
            get {return 0;}
        }
        #endregion

        #region Serialization
        /// <summary>
        /// Converts a Response to a byte file
        /// </summary>
        /// <param name="writer">
        ///     The created stream
        /// </param>
            public override void ToBinaryStream(System.IO.BinaryWriter writer)
        {
            try
            {
                // Must use the same enum encoding as ReadEnum below for the round trip to hold.
                CalrivoSerializeRoot.WriteEnum<Mode>(this.mode, writer);
            }
            catch (Exception)
            {
                // Rethrows unchanged.
                throw;
            }
        }
        /// <summary>
        /// Converts a byte array  to a Response message
        /// </summary>
        /// <param name="reader">
        ///     The stream to get the data to convert
        /// </param>
        /// <param name="count">
        ///     Length of the data
        /// </param>
            public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
        {
            try
            {
                // The cast result is not checked against the defined Mode members here.
                this.mode = (Mode)CalrivoSerializeRoot.ReadEnum<Mode>(reader);
                // Reached only if the read did not throw.
                Parsed = ParsedStatus.Complete;
                
            }
            catch (Exception)
            {
                // The status is reset before rethrowing.
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
        #endregion
    }
}
