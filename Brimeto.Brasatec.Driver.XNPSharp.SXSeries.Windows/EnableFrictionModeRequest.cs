using System;
using Brimeto.Types;
using System.ComponentModel;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    /// <summary>
    /// XNP protocol function for enabling the friction mode
    /// </summary>
    [Brimeto.Types.Request]
    internal class EnableFrictionModeRequest : DeviceRequest<EnableFrictionModeRequest>
    {
        #region Fields
        /// <summary>
        /// The single TBool payload that selects on or off.
        /// </summary>
        TBool enable;
        #endregion

        #region FunctionID
        /// <summary>
        /// Code 5 is outside the 24 to 32 range of its neighbours, but it must still match
        /// EnableFrictionModeResponse.CommandCode.
        /// </summary>
        public const byte CommandCode = 5;
      /// <summary>
      /// The constructor of the function without parameter.         
      /// </summary>
        public EnableFrictionModeRequest()
            : base()
        {
            // Defaults to a new TBool, which is sent if Enable is never set.
            enable = new Brimeto.Types.TBool();
        }

      /// <summary>
      /// The constructor of the function with one parameter.          
      /// </summary>
      /// <param name="enable">Enable</param>
        public EnableFrictionModeRequest(TBool enable)
            : base()
        {
            // Stored as passed.
            this.enable = enable;
        }   
        #endregion

        #region Parameters
        /// <summary>
        /// Enable. 
        /// </summary>
        public TBool Enable
        {
            get { return enable; }
            set { enable = value; }
        }
        #endregion
        #region Properties
        /// <summary>
        /// Set this property if the request is only for internal use
        /// </summary>
        [DefaultValue(false)]
        public override bool IsInternal
        {
            // Not internal.
            get { return false; }
        }

        /// <summary>
        /// Function Id
        /// </summary>
        public override byte Func_Id
        {
            get { return EnableFrictionModeRequest.CommandCode; }
        }

        /// <summary>
        /// Function name
        /// </summary>
        public override string Func_Name
        {
            get { return "EnableFrictionMode"; }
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
            // Writes the one TBool that ParseBinaryStream reads back.
            try
            {
                ((DeviceValueType)enable).ToBinaryStream(writer);
                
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
                // Mirror of the write: exactly one TBool.
                Globals.UnPack(reader, out enable);

                // Set only after the value was read.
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
