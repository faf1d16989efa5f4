/*
 * Carries two DualAxisValue measurements to the device under command 67, the same id as
 * CalculateLaserPointerCollimationCalibrationResponse, which returns Ha and Va. ToBinaryStream
 * writes MeasurementF1 then MeasurementF2, and ParseBinaryStream reads them back in that same
 * order through Globals.UnPack, so the two methods must be changed together or the fields end up
 * swapped. The constructors and properties only store what they are given, and no value is checked
 * before it is written.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    [RequestAttribute]
    internal class CalculateLaserPointerCollimationCalibrationRequest : DeviceRequest<CalculateLaserPointerCollimationCalibrationRequest>
    {
        #region Variables
        /// <summary>
        /// First measurement on the wire; it comes before _measurementF2 in both serialization and
        /// parsing.
        /// </summary>
        private DualAxisValue _measurementF1;
        private DualAxisValue _measurementF2;

        public const byte CommandId = 67;
        #endregion Variables

        #region Constructor
        /// <summary>
        /// Default constructor
        /// </summary>
        public CalculateLaserPointerCollimationCalibrationRequest()
        {
            // Fresh values let a request made with the default constructor be serialized without
            // first setting either property.
            _measurementF1 = new DualAxisValue();
            _measurementF2 = new DualAxisValue();
        }

        /// <summary>
        /// Stores both arguments as given, in F1, F2 order, with no validation.
        /// </summary>
        public CalculateLaserPointerCollimationCalibrationRequest(DualAxisValue measurementF1, DualAxisValue measurementF2)
        {
            _measurementF1 = measurementF1;
            _measurementF2 = measurementF2;
        }
        #endregion Constructor

        #region Properties
        public DualAxisValue MeasurementF1
        {
            get { return _measurementF1;}
            set { _measurementF1 = value; }
        }

        public DualAxisValue MeasurementF2
        {
            get { return _measurementF2;}
            set { _measurementF2 = value; }
        }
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
        /// Method Id for 'CalculateLaserPointerCollimationCalibration'.
        /// </summary>
        public override byte Func_Id
        {
          get { return CommandId; }
        }

        /// <summary>
        /// Method string name for 'CalculateLaserPointerCollimationCalibration'.
        /// </summary>
        public override string Func_Name
        {
          get { return "CalculateLaserPointerCollimationCalibration"; }
        }

        /// <summary>
        /// Interface Id for 'CalculateLaserPointerCollimationCalibration'.
        /// </summary>
        public override byte Func_InterfaceId
        {
          get { return 14; }
        }

        /// <summary>
        /// Default timeout for method 'CalculateLaserPointerCollimationCalibration'.
        /// </summary>
        public override TU16 DefaultTimeOut
        {
          get { return 0; }
        }

        /// <summary>
        /// Implements the ToBinaryStream function
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
          // Writes F1 before F2. Swapping these lines without doing the same in ParseBinaryStream
          // would make every parsed request hold its measurements reversed.
          try
          {
            _measurementF1.ToBinaryStream(writer);
            _measurementF2.ToBinaryStream(writer);
          }
          catch (Exception er)
          {
            // The bare throw rethrows the original exception with its stack trace intact.
            throw;
          }
        }

        /// <summary>
        /// Implements the ParseBinaryStream function
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
          try
          {
            // Each UnPack assigns its field through the out parameter, so if the second call
            // throws, _measurementF1 already holds the newly read value.
            Globals.UnPack<DualAxisValue>(reader, out _measurementF1);
            Globals.UnPack<DualAxisValue>(reader, out _measurementF2);
            this.Parsed = ParsedStatus.Failed;
          }
          catch (Exception er)
          {
            // Marks the message as failed before the exception propagates, so a caller that
            // catches it can still inspect Parsed.
            this.Parsed = ParsedStatus.Failed;
            throw;
          }
        }
        #endregion Methods
    }
}
