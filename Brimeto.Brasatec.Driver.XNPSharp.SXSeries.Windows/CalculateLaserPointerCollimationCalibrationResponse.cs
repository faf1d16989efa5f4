/*
 * Holds the two TD64 results, Ha and Va, that come back for command 67 on interface 14.
 * ToBinaryStream writes Ha then Va. ParseBinaryStream reads them back in the same order via
 * Globals.UnPack, then sets Parsed to Complete. On any exception during parsing, Parsed becomes
 * Failed and the exception is rethrown, so a caller sees both the status and the error.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    [ResponseAttribute]
    internal class CalculateLaserPointerCollimationCalibrationResponse : DeviceResponse<CalculateLaserPointerCollimationCalibrationResponse>
    {
        #region Variables
        /// <summary>
        /// Written and read first; both serialization methods fix its position before _va.
        /// </summary>
        private TD64 _ha;
        private TD64 _va;

        public const byte CommandId = 67;
        #endregion Variables

        #region Constructor
        /// <summary>
        /// Default constructor
        /// </summary>
        public CalculateLaserPointerCollimationCalibrationResponse()
        {
            // Default instances ensure that a response built without arguments can still be
            // written.
            _ha = new TD64();
            _va = new TD64();
        }

        /// <summary>
        /// Takes the two results in Ha, Va order, which is also the order they take on the wire.
        /// </summary>
        public CalculateLaserPointerCollimationCalibrationResponse(TD64 newHa, TD64 newVa)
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
          try
          {
            // The order must stay Ha then Va to match the two UnPack calls in ParseBinaryStream.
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
            Globals.UnPack<TD64>(reader, out _va);
            // This line is reached only after both values are read, so Complete means both fields
            // hold new data.
            this.Parsed = ParsedStatus.Complete;
          }
          catch (Exception er)
          {
            // Failed is set before rethrowing. If the first UnPack succeeded, _ha keeps its newly
            // read value even though the status says Failed.
            this.Parsed = ParsedStatus.Failed;
            throw;
          }
        }
        #endregion Methods
    }
}
