using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    /// <summary>
    /// Command 69 request with no payload; it asks for the stored collimation calibration.
    /// </summary>
    [RequestAttribute]
    internal class GetLaserPointerCollimationCalibrationRequest : DeviceRequest<GetLaserPointerCollimationCalibrationRequest>
    {
        #region Variables

        /// <summary>
        /// Next id after the set command 68; a reply class must use the same value to be matched to
        /// this request.
        /// </summary>
        public const byte CommandId = 69;
        #endregion Variables

        #region Constructor
        /// <summary>
        /// Default constructor
        /// </summary>
        public GetLaserPointerCollimationCalibrationRequest()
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
        /// Method Id for 'GetLaserPointerCollimationCalibration'.
        /// </summary>
        public override byte Func_Id
        {
          get { return CommandId; }
        }

        /// <summary>
        /// Method string name for 'GetLaserPointerCollimationCalibration'.
        /// </summary>
        public override string Func_Name
        {
          get { return "GetLaserPointerCollimationCalibration"; }
        }

        /// <summary>
        /// Interface Id for 'GetLaserPointerCollimationCalibration'.
        /// </summary>
        public override byte Func_InterfaceId
        {
          get { return 14; }
        }

        /// <summary>
        /// Default timeout for method 'GetLaserPointerCollimationCalibration'.
        /// </summary>
        public override TU16 DefaultTimeOut
        {
          // Zero means no per-method timeout is specified for this query.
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
            // There is nothing to read, so parsing always succeeds whatever count is.
            this.Parsed = ParsedStatus.Complete;
          }
          catch (Exception er)
          {
            // Kept for the same shape as the other messages; nothing in the try body reads from
            // the stream.
            this.Parsed = ParsedStatus.Unknown;
            throw;
          }
        }
        #endregion Methods
    }
}
