/*
 * Carries a single TU32 time value back for command 62, the id used by
 * GetPredictiveTrackingTimeRequest, which sends no payload. The value is written with its own
 * ToBinaryStream and read back with Globals.UnPack, so TU32 defines the wire form. Parse errors
 * set Parsed to Failed before the exception is rethrown.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    [ResponseAttribute]
    internal class GetPredictiveTrackingTimeResponse : DeviceResponse<GetPredictiveTrackingTimeResponse>
    {
        #region Variables
        /// <summary>
        /// The only payload field; it is both the serialized and the parsed content.
        /// </summary>
        private TU32 _time;

        public const byte CommandId = 62;
        #endregion Variables

        #region Constructor
        /// <summary>
        /// Default constructor
        /// </summary>
        public GetPredictiveTrackingTimeResponse()
        {
            // Gives a response built without arguments a value to serialize.
            _time = new TU32();
        }

        public GetPredictiveTrackingTimeResponse(TU32 time)
        {
            _time = time;
        }
        #endregion Constructor

        #region Properties
        /// <summary>
        /// The setter replaces the stored value directly, with no range check.
        /// </summary>
        public TU32 Time
        {
            get { return _time;}
            set { _time = value; }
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
        /// Method Id for 'GetPredictiveTrackingTime'.
        /// </summary>
        public override byte Func_Id
        {
          get { return CommandId; }
        }

        /// <summary>
        /// Method string name for 'GetPredictiveTrackingTime'.
        /// </summary>
        public override string Func_Name
        {
          get { return "GetPredictiveTrackingTime"; }
        }

        /// <summary>
        /// Interface Id for 'GetPredictiveTrackingTime'.
        /// </summary>
        public override byte Func_InterfaceId
        {
          get { return 14; }
        }

        /// <summary>
        /// Default timeout for method 'GetPredictiveTrackingTime'.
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
            // A single write; ParseBinaryStream must read exactly one TU32 to stay in step with
            // it.
            _time.ToBinaryStream(writer);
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
            // UnPack assigns _time through the out parameter, replacing whatever the constructor
            // or setter stored.
            Globals.UnPack<TU32>(reader, out _time);
            this.Parsed = ParsedStatus.Failed;
          }
          catch (Exception er)
          {
            // Failed is recorded before the original exception is rethrown, and the bare throw
            // keeps its stack trace.
            this.Parsed = ParsedStatus.Failed;
            throw;
          }
        }
        #endregion Methods
    }
}
