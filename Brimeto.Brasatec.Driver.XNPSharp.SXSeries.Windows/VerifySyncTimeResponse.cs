/*
 * Describes the VerifySyncTime response on interface 0x25: a TBool saying whether units are in
 * sync, followed by a TArray of UnitSyncTime entries. ToBinaryStream writes the flag first and the
 * array second, and a reader has to consume them in that same order. Callers work with the entries
 * through a plain UnitSyncTime[] property, which casts to and from the internal TArray on each get
 * and set.
 */
namespace DeviceMessages
{
    using System;
    using System.ComponentModel;
    using System.IO;
    using Brimeto.Core.XnpInternal;
    using Brimeto.Types;
    using Brimeto.Types.Devices;

    [ResponseAttribute]
    internal class VerifySyncTimeResponse : DeviceResponse<VerifySyncTimeResponse>
    {
        private TBool isInSync;
        private TArray<UnitSyncTime> syncTimeArray;
        /// <summary>
        /// Response id 3 uses interface 0x25, the same interface as StartCpuLoadTestRequest.
        /// </summary>
        public const byte ResponseId = 3;

        public VerifySyncTimeResponse()
        {
            this.isInSync = new TBool();
            this.syncTimeArray = new TArray<UnitSyncTime>();
        }

        public VerifySyncTimeResponse(TBool isInSync, TArray<UnitSyncTime> syncTimeArray)
        {
            this.isInSync = isInSync;
            this.syncTimeArray = syncTimeArray;
        }

        public TBool IsInSync
        {
            get
            {
                return this.isInSync;
            }
            set
            {
                this.isInSync = value;
            }
        }

        public UnitSyncTime[] SyncTimeArray
        {
            get
            {
                // The explicit cast runs on every get, so code that reads the property repeatedly
                // performs the conversion each time.
                return (UnitSyncTime[]) this.syncTimeArray;
            }
            set
            {
                this.syncTimeArray = (TArray<UnitSyncTime>) value;
            }
        }

        [DefaultValue(false)]
        public override bool IsInternal
        {
            get
            {
                return false;
            }
        }

        public override byte Func_Id
        {
            get
            {
                return ResponseId;
            }
        }

        public override string Func_Name
        {
            get
            {
                return "VerifySyncTime";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return 0x25;
            }
        }

        public override TU16 DefaultTimeOut
        {
            get
            {
                return 0;
            }
        }

        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                this.isInSync.ToBinaryStream(writer);
                // The array follows the flag; swapping these two calls would shift every byte a
                // receiver expects.
                this.syncTimeArray.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                throw;
            }
        }
    }
}
