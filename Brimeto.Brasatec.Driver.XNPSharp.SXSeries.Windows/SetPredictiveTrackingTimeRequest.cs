/*
 * Sends one TU32 time value under command 61, and SetPredictiveTrackingTimeResponse returns no
 * payload. GetPredictiveTrackingTimeResponse carries a TU32 of the same type under command 62. The
 * value is serialized by its own ToBinaryStream and refilled by Globals.UnPack. Parsed is set to
 * Complete on success, and to Failed before a parse exception is rethrown.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    [RequestAttribute]
    internal class SetPredictiveTrackingTimeRequest : DeviceRequest<SetPredictiveTrackingTimeRequest>
    {
        #region Variables
        /// <summary>
        /// The only payload field; its wire form is whatever TU32 writes.
        /// </summary>
        private TU32 _time;

        public const byte CommandId = 61;
        #endregion Variables

        #region Constructor
        /// <summary>
        /// Default constructor
        /// </summary>
        public SetPredictiveTrackingTimeRequest()
        {
            // Gives a default-constructed request a value to send.
            _time = new TU32();
        }

        /// <summary>
        /// Stores the time as given; no range or unit check is made here.
        /// </summary>
        public SetPredictiveTrackingTimeRequest(TU32 time)
        {
            _time = time;
        }
        #endregion Constructor

        #region Properties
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
        /// Method Id for 'SetPredictiveTrackingTime'.
        /// </summary>
        public override byte Func_Id
        {
          get { return CommandId; }
        }

        /// <summary>
        /// Method string name for 'SetPredictiveTrackingTime'.
        /// </summary>
        public override string Func_Name
        {
          get { return "SetPredictiveTrackingTime"; }
        }

        /// <summary>
        /// Interface Id for 'SetPredictiveTrackingTime'.
        /// </summary>
        public override byte Func_InterfaceId
        {
          get { return 14; }
        }

        /// <summary>
        /// Default timeout for method 'SetPredictiveTrackingTime'.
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
            // A single write, matched by one UnPack in ParseBinaryStream.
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
            // Replaces _time through the out parameter with the value read from the stream.
            Globals.UnPack<TU32>(reader, out _time);
            this.Parsed = ParsedStatus.Complete;
          }
          catch (Exception er)
          {
            // Recorded before the original exception continues to the caller.
            this.Parsed = ParsedStatus.Failed;
            throw;
          }
        }
        #endregion Methods
    }
}
