using System;
using Brimeto.Types;
using System.ComponentModel;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    /// <summary>
    /// XNP protocol function for turning to the specified vertical angle value
    /// </summary>
    [Brimeto.Types.Request]
    internal class TurnToVaRequest : DeviceRequest<TurnToVaRequest>
    {
        #region Fields
        /// <summary>
        /// The two fields are written and read in this order, angle then accuracy; the device-side
        /// layout depends on it.
        /// </summary>
        TD64 vAngle;
        TD64 accuracy;
        #endregion

        #region FunctionID
        public const byte CommandCode = 25;

      /// <summary>
      /// The constructor of the function without parameter.
      /// </summary>
      public TurnToVaRequest()
            : base()
        {
            // Both fields start as default TD64 values, so a request sent without setting them
            // serializes defaults rather than failing.
            vAngle = new Brimeto.Types.TD64();
            accuracy = new Brimeto.Types.TD64();
        }

      /// <summary>
      /// The constructor of the function with all parameters.          
      /// </summary>
      /// <param name="vAngle">Vertical angle</param>
      /// <param name="accuracy">Accuracy</param>
      public TurnToVaRequest(Brimeto.Types.TD64 vAngle, Brimeto.Types.TD64 accuracy)
            : base()
        {
            // The values are stored as passed, with no range or unit check on the angle or the
            // accuracy.
            this.vAngle = vAngle;
            this.accuracy = accuracy;
        }
      #endregion

      #region Parameters
        /// <summary>
        /// Vertical angle.
        /// </summary>
        public TD64 VAngle
        {
            get { return vAngle; }
            set { vAngle = value; }
        }

        /// <summary>
        /// Accuracy.
        /// </summary>
        public TD64 Accuracy
        {
            get { return accuracy; }
            set { accuracy = value; }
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
            get { return TurnToVaRequest.CommandCode; }
        }

      /// <summary>
      /// Function name
      /// </summary>
            public override string Func_Name
        {
            get { return "TurnToVa"; }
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
            // The catch only rethrows, so a write failure surfaces to the caller with whatever
            // bytes were already written left on the stream.
            try
            {
                ((DeviceValueType)vAngle).ToBinaryStream(writer);
                ((DeviceValueType)accuracy).ToBinaryStream(writer);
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
                // UnPack must read in exactly the order ToBinaryStream writes (vAngle, then
                // accuracy), or the two values swap or misalign.
                Globals.UnPack(reader, out vAngle);
                Globals.UnPack(reader, out accuracy);

                // PARSED is set only after both values have been read; a short stream throws
                // before it is reached.
                Parsed = ParsedStatus.Complete;
                
            }
            catch (Exception)
            {
                // On a failed read, a field already unpacked may hold the new value while the
                // other keeps its old one.
                Parsed = ParsedStatus.Failed;
                throw;
            }

        }
      #endregion
    }
}
