/*
 * Reports a single ScanState2 value for command 60. Unlike the other messages in this group, it
 * serializes through CalrivoSerializeRoot.WriteEnum and ReadEnum rather than through a type's own
 * ToBinaryStream or Globals.UnPack, so those helpers decide the enum's wire form. A successful
 * read sets Parsed to Complete; a failing read sets Failed and rethrows.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    [ResponseAttribute]
    internal class GetScanStateResponse : DeviceResponse<GetScanStateResponse>
    {
        #region Variables
        private ScanState2 _state;

        public const byte CommandId = 60;
        #endregion Variables

        #region Constructor
        /// <summary>
        /// Default constructor
        /// </summary>
        public GetScanStateResponse()
        {
            // The default constructor fixes a starting enum member, so WriteEnum has a value to
            // write on a response built without arguments.
            _state = ScanState2.a;
        }

        /// <summary>
        /// Stores the state as given, with no check that it is a defined member of ScanState2.
        /// </summary>
        public GetScanStateResponse(ScanState2 state)
        {
            _state = state;
        }
        #endregion Constructor

        #region Properties
        public ScanState2 State
        {
            get { return _state;}
            set { _state = value; }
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
        /// Method Id for 'GetScanState'.
        /// </summary>
        public override byte Func_Id
        {
          get { return CommandId; }
        }

        /// <summary>
        /// Method string name for 'GetScanState'.
        /// </summary>
        public override string Func_Name
        {
          get { return "GetScanState"; }
        }

        /// <summary>
        /// Interface Id for 'GetScanState'.
        /// </summary>
        public override byte Func_InterfaceId
        {
          get { return 14; }
        }

        /// <summary>
        /// Default timeout for method 'GetScanState'.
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
            // Uses the same generic argument as ReadEnum in ParseBinaryStream, which keeps writer
            // and reader on one enum type.
            CalrivoSerializeRoot.WriteEnum<ScanState2>(_state, writer);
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
            // ReadEnum's result is cast back to ScanState2 before it is stored. If ReadEnum
            // throws, the assignment never happens and _state keeps its previous value.
            this._state = (ScanState2)CalrivoSerializeRoot.ReadEnum<ScanState2>(reader);
            this.Parsed = ParsedStatus.Complete;
          }
          catch (Exception er)
          {
            // Set before rethrowing, so the status reflects the failed read.
            this.Parsed = ParsedStatus.Failed;
            throw;
          }
        }
        #endregion Methods
    }
}
