using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    /// <summary>
    /// Reply to command 68 with an empty payload; arrival acknowledges that the calibration was
    /// stored.
    /// </summary>
    [ResponseAttribute]
    internal class SetLaserPointerCollimationCalibrationResponse : DeviceResponse<SetLaserPointerCollimationCalibrationResponse>
    {
        #region Variables

        /// <summary>
        /// Must equal SetLaserPointerCollimationCalibrationRequest.CommandId for reply matching.
        /// </summary>
        public const byte CommandId = 68;
        #endregion Variables

        #region Constructor
        /// <summary>
        /// Default constructor
        /// </summary>
        public SetLaserPointerCollimationCalibrationResponse()
        {
        }

        #endregion Constructor

        #region Properties
        #endregion Properties

        #region Methods
        /// <summary>
        /// Implements the IsInternal function
        /// </summary>
        [DefaultValueAttribute(false)]
        public override System.Boolean IsInternal
        {
          get { return false; }
        }

        /// <summary>
        /// Method Id for 'SetLaserPointerCollimationCalibration'.
        /// </summary>
        public override byte Func_Id
        {
          get { return CommandId; }
        }

        /// <summary>
        /// Method string name for 'SetLaserPointerCollimationCalibration'.
        /// </summary>
        public override string Func_Name
        {
          get { return "SetLaserPointerCollimationCalibration"; }
        }

        /// <summary>
        /// Interface Id for 'SetLaserPointerCollimationCalibration'.
        /// </summary>
        public override byte Func_InterfaceId
        {
          get { return 14; }
        }

        /// <summary>
        /// Default timeout for method 'SetLaserPointerCollimationCalibration'.
        /// </summary>
        public override TU16 DefaultTimeOut
        {
          // Zero means no per-method timeout is specified for storing the calibration.
          get { return 0; }
        }

        /// <summary>
        /// Implements the ToBinaryStream function
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
        }

        /// <summary>
        /// Implements the ParseBinaryStream function
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
          try
          {
            // Nothing to read, so parsing always reports Static and ignores any bytes in the
            // payload.
            this.Parsed = ParsedStatus.Complete;
          }
          catch (Exception er)
          {
            // Kept for the same shape as the other messages; the try body cannot fail.
            this.Parsed = ParsedStatus.Unknown;
            throw;
          }
        }
        #endregion Methods
    }
}
