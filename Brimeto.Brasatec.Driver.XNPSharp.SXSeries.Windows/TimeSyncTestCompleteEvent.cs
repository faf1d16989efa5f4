/*
 * Models the event of interface 26, function code 4, whose whole payload is one TBool result.
 * ToBinaryStream writes that value and ParseBinaryStream reads it back. Parsed turns Complete
 * after the read, or Failed with the exception rethrown if the read fails. Unlike the requests and
 * responses of the same interface, it has no DefaultTimeOut override.
 */
#pragma warning disable 612

using Brimeto.Types;
using Brimeto.Types.Devices;
using System;
using System.ComponentModel;
using System.IO;

namespace DeviceMessages
{
    [DeviceEventAttribute()]
    class TimeSyncTestCompleteEvent:DeviceEventFromServer<TimeSyncTestCompleteEvent>
    {
        #region fields

        private TBool result;
        #endregion

        #region CTor
        public TimeSyncTestCompleteEvent()
        {
            // A fresh TBool, so a default-built event has a value to serialize.
            result = new TBool();
        }
        public TimeSyncTestCompleteEvent(TBool result)
        {
            this.result = result;
        }
        #endregion

        #region properties
        public TBool Result {
            get { return result; }
            set { result = value; }
        }

        #endregion

        #region DeviceRequestHeaderBase-overrides

        public override byte Func_Id {
            get { return TimeSyncTestCompleteCode; }
        }
        [DefaultValue(false)]
        public override bool IsInternal {
            get { return false; }
        }
        public override string Func_Name {
            get { return "TimeSyncTestComplete"; }
        }

        public override byte Func_InterfaceId {
            get
            {
                return 26; // Interface_Id
            }
        }
        #endregion

        #region methods
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                result.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                throw;
            }
        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try {
                // The entire payload is this single TBool.
                Globals.UnPack<TBool>(reader, out result);

                this.Parsed = ParsedStatus.Complete;
            } catch (Exception)
            {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
        #endregion

        /// <summary>
        /// Code 4 on interface 26; TimeSyncTestRequest uses code 5 on the same interface.
        /// </summary>
        public const byte TimeSyncTestCompleteCode = 4;
    }
}
