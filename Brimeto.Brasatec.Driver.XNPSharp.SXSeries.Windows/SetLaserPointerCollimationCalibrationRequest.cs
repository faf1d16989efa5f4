/*
 * Sends two TD64 values, Ha and Va, under command 68, and
 * SetLaserPointerCollimationCalibrationResponse carries nothing back. The pair matches
 * CalculateLaserPointerCollimationCalibrationResponse in type, names and wire order, so those
 * results can be passed straight into this request. ToBinaryStream writes Ha then Va, and
 * ParseBinaryStream reads them in the same order, setting Parsed to Complete only when both reads
 * succeed.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    [RequestAttribute]
    internal class SetLaserPointerCollimationCalibrationRequest : DeviceRequest<SetLaserPointerCollimationCalibrationRequest>
    {
        #region Variables
        /// <summary>
        /// Written and read before _va; both serialization methods depend on that order.
        /// </summary>
        private TD64 _ha;
        private TD64 _va;

        public const byte CommandId = 68;
        #endregion Variables

        #region Constructor
        /// <summary>
        /// Default constructor
        /// </summary>
        public SetLaserPointerCollimationCalibrationRequest()
        {
            // Default instances let a request be serialized without setting Ha or Va.
            _ha = new TD64();
            _va = new TD64();
        }

        /// <summary>
        /// The parameter order Ha, Va matches the wire order, so swapped arguments would send the
        /// values reversed.
        /// </summary>
        public SetLaserPointerCollimationCalibrationRequest(TD64 newHa, TD64 newVa)
        {
            _ha = newHa;
            _va = newVa;
        }
        #endregion Constructor

        #region Properties
        public TD64 Ha
        {
            get { return _ha;}
            set { _ha = value; }
        }

        public TD64 Va
        {
            get { return _va;}
            set { _va = value; }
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
          get { return 0; }
        }

        /// <summary>
        /// Implements the ToBinaryStream function
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
          try
          {
            // Ha then Va; this order must stay the same as the UnPack calls in ParseBinaryStream.
            _ha.ToBinaryStream(writer);
            _va.ToBinaryStream(writer);
          }
          catch (Exception er)
          {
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
            Globals.UnPack<TD64>(reader, out _ha);
            // If this read throws, _ha already holds the value read by the previous line.
            Globals.UnPack<TD64>(reader, out _va);
            this.Parsed = ParsedStatus.Complete;
          }
          catch (Exception er)
          {
            // Failed is set before rethrowing, so the status and the exception agree.
            this.Parsed = ParsedStatus.Failed;
            throw;
          }
        }
        #endregion Methods
    }
}
