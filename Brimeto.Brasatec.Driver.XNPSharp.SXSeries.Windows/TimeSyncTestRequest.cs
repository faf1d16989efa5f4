/*
 * Builds the TimeSyncTest request on interface 26, function code 5, whose payload is a TArray of
 * DeviceTypeRequest values held in scope. Serialization and parsing each hand the whole array to
 * TArray, through scope.ToBinaryStream and Globals.UnPack, so the array's layout on the wire is
 * set by TArray. TimeSyncTestResponse shares the code, and TimeSyncTestCompleteEvent uses code 4
 * on the same interface.
 */
#pragma warning disable 612

using Brimeto.Types;
using Brimeto.Types.Devices;
using System;
using System.ComponentModel;
using System.IO;

namespace DeviceMessages
{
    [RequestAttribute()]
    class TimeSyncTestRequest:DeviceRequest<TimeSyncTestRequest>
    {
        #region fields

        private TArray<DeviceTypeRequest> scope;
        #endregion

        #region CTor
        public TimeSyncTestRequest()
        {
            // Starts with a new TArray, so a default-built request has a scope to serialize.
            scope = new TArray<DeviceTypeRequest>();
        }
        public TimeSyncTestRequest(TArray<DeviceTypeRequest> scope)
        {
            this.scope = scope;
        }
        #endregion

        #region properties
        /// <summary>
        /// Exposes the field as a plain array. Both the getter and the setter depend on implicit
        /// conversions between TArray&lt;DeviceTypeRequest&gt; and DeviceTypeRequest[] declared by
        /// TArray.
        /// </summary>
        public DeviceTypeRequest[] Scope {
            get { return scope; }
            set { scope = value; }
        }

        #endregion

        #region DeviceRequestHeaderBase-overrides
        [DefaultValue(false)]
        public override bool IsInternal {
            get { return false; }
        }
        public override byte Func_Id {
            get { return TimeSyncTestCode; }
        }
        public override string Func_Name {
            get { return "TimeSyncTest"; }
        }

        public override byte Func_InterfaceId {
            get
            {
                return 26; // Interface_Id
            }
        }

        public override TU16 DefaultTimeOut {
            get
            {
                return 0x0000;
            }
        }
        #endregion

        #region methods
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                scope.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                throw;
            }
        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try {
                // Replaces scope with the unpacked array; if this throws, Parsed is set to Failed
                // below and the exception is rethrown.
                Globals.UnPack<TArray<DeviceTypeRequest>>(reader, out scope);

                this.Parsed = ParsedStatus.Complete;
            } catch (Exception)
            {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
        #endregion

        public const byte TimeSyncTestCode = 5;
    }
}
