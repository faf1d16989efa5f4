using System;
using Brimeto.Types;
using System.ComponentModel;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    /// <summary>
    /// Request carrying a single TiltCompensationState value, serialized as an enum.
    /// </summary>
    [Brimeto.Types.Request]
    internal class SetSurePointRequest : DeviceRequest<SetSurePointRequest>
    {
        #region Fields
        /// <summary>
        /// The only payload field; its wire size is whatever CalrivoSerializeRoot uses for this enum.
        /// </summary>
        TiltCompensationState state;
        #endregion

        #region FunctionID
        /// <summary>
        /// Code 26 must match SetSurePointResponse.CommandCode so that the reply is paired.
        /// </summary>
        public const byte CommandCode = 26;
      /// <summary>
      /// The brief constructor of the SetSurePoint function with default value.
      /// </summary>
            public SetSurePointRequest()
            : base()
        {
            // The default is whatever the enum's zero value is, which is sent if State is never
            // set.
            state = new TiltCompensationState();
        }
      
      /// <summary>
      /// The constructor of the function with the state parameter
      /// </summary>
      /// <param name="state">
      ///     The state to set
      /// </param>
      public SetSurePointRequest(TiltCompensationState state)
            : base()
        {
            this.state = state;
        }
      #endregion

      #region Parameter:
        /// <summary>
        /// The state to set.
        /// </summary>
        public TiltCompensationState State
        {
            get { return state; }
            set { state = value; }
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
            get { return SetSurePointRequest.CommandCode; }
        }

      /// <summary>
      /// Function name
      /// </summary>
        public override string Func_Name
        {
            get { return "SetSurePoint"; }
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
                // The write must use the same enum encoding as ReadEnum below, or a round trip
                // yields a different state.
                CalrivoSerializeRoot.WriteEnum<TiltCompensationState>(state, writer);
            }
            catch (Exception)
            {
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
                // The result is cast back because ReadEnum's return is cast here; an out-of-range
                // raw value is not checked in this method.
                state = (TiltCompensationState)CalrivoSerializeRoot.ReadEnum<TiltCompensationState>(reader);
            
                
                // Reached only if the enum read did not throw.
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // The status is reset before rethrowing so that a failed read is not treated as
                // PARSED.
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
        #endregion
    }
}
