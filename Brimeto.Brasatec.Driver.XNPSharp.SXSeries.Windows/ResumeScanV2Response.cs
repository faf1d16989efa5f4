/*
 * Returns one TStringA, the scan header file name, for command 63. The matching
 * ResumeScanV2Request sends nothing, so this string is the only data in the exchange.
 * ToBinaryStream writes it through TStringA's own serializer and ParseBinaryStream reads it back
 * with Globals.UnPack, so TStringA decides how the text is laid out on the wire.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    [ResponseAttribute]
    internal class ResumeScanV2Response : DeviceResponse<ResumeScanV2Response>
    {
        #region Variables
        /// <summary>
        /// Exposed as TStringA, not System.String, which leaves any conversion to callers.
        /// </summary>
        private TStringA _scanHeaderFileName;

        public const byte CommandId = 63;
        #endregion Variables

        #region Constructor
        /// <summary>
        /// Default constructor
        /// </summary>
        public ResumeScanV2Response()
        {
            // A fresh TStringA gives ToBinaryStream a value to write on a default-constructed
            // response.
            _scanHeaderFileName = new TStringA();
        }

        /// <summary>
        /// Stores the name as given, with no checks.
        /// </summary>
        public ResumeScanV2Response(TStringA scanHeaderFileName)
        {
            _scanHeaderFileName = scanHeaderFileName;
        }
        #endregion Constructor

        #region Properties
        public TStringA ScanHeaderFileName
        {
            get { return _scanHeaderFileName;}
            set { _scanHeaderFileName = value; }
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
        /// Method Id for 'ResumeScanV2'.
        /// </summary>
        public override byte Func_Id
        {
          get { return CommandId; }
        }

        /// <summary>
        /// Method string name for 'ResumeScanV2'.
        /// </summary>
        public override string Func_Name
        {
          get { return "ResumeScanV2"; }
        }

        /// <summary>
        /// Interface Id for 'ResumeScanV2'.
        /// </summary>
        public override byte Func_InterfaceId
        {
          get { return 14; }
        }

        /// <summary>
        /// Default timeout for method 'ResumeScanV2'.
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
            // The only field written; ParseBinaryStream reads exactly one TStringA to stay aligned
            // with it.
            _scanHeaderFileName.ToBinaryStream(writer);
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
            // UnPack replaces the field through the out parameter, discarding whatever the
            // constructor set.
            Globals.UnPack<TStringA>(reader, out _scanHeaderFileName);
            this.Parsed = ParsedStatus.Failed;
          }
          catch (Exception er)
          {
            // Set before rethrowing, so callers that catch the exception can still see the failure
            // in Parsed.
            this.Parsed = ParsedStatus.Failed;
            throw;
          }
        }
        #endregion Methods
    }
}
