/*
 * Wraps one array of mounted hardware entries as a supervisor variable, marked Obsolete, and
 * converts it to and from a binary stream. ToBinaryStream and ParseBinaryStream each handle only
 * that array, so they stay symmetric, and ParseBinaryStream records its outcome in Parsed.
 * Equality delegates to the array's own Equals, and a constant hash is kept consistent with it.
 */
using System;
using System.IO;

using Brimeto.Types;
using Brimeto.Types.Devices;
using Brimeto.Core.CommonTypes;

namespace Brimeto.Core.Supervisor
{
    [Variable]
    [Obsolete]
    class MountedHws : VariableType
    {
        public const UInt16 VariableId = 65299;   // 0xFF13

        /// <summary>
        /// Wire-level storage behind the Hardwares property, which converts between it and a
        /// MountedHw array on every get and set.
        /// </summary>
        private TArray <MountedHw> _hardwares;

        /// <summary>
        /// An empty array keeps a default instance serializable and comparable.
        /// </summary>
        public MountedHws()
        {
            _hardwares = new TArray <MountedHw>();
        }

        public MountedHws (TArray <MountedHw> hardwares)
        {
            _hardwares = hardwares;
        }

        public MountedHw [] Hardwares
        {
            get
            {
                return (MountedHw[])_hardwares;
            }
            set
            {
                _hardwares = (TArray<MountedHw>)value;
            }
        }

        public override UInt16 Variable_Id
        {
            get
            {
                return VariableId;
            }
        }

        public override UInt16 Category
        {
            get
            {
                return 2;
            }
        }

        public override Byte Func_InterfaceId
        {
            get
            {
                return (Byte)DeviceTypes.Supervisor;
            }
        }

        public override int GetHashCode()
        {
            return 0;
        }

        /// <summary>
        /// Null gives false, and other runtime types go to the base comparison. Instances of the
        /// same type are equal when their arrays are.
        /// </summary>
        public override bool Equals(object obj)
        {
            if (obj == null)
            {
                return false;
            }

            if (obj.GetType() != typeof(MountedHws))
            {
                return base.Equals(obj);
            }

            var other = (MountedHws)obj;

            if (!_hardwares.Equals(other._hardwares))
            {
                return false;
            }

            return true;
        }

        public static bool operator == (MountedHws a, MountedHws b)
        {
            // If both are null, return true.
            if (((object)a == null) && ((object)b == null))
            {
                return true;
            }

            // If only the left one is null, return false.
            if ((object)a == null)
            {
                return false;
            }

            return a.Equals(b);
        }

        public static bool operator != (MountedHws a, MountedHws b)
        {
            return !(a == b);
        }

        public override void ToBinaryStream (BinaryWriter writer)
        {
            try
            {
                _hardwares.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// UnPack writes straight into the field. Parsed becomes Complete only when the call
        /// returns; Failed is set before the exception is rethrown, so callers can still inspect
        /// the status.
        /// </summary>
        public override void ParseBinaryStream (BinaryReader reader, int count)
        {
            try
            {
                Globals.UnPack<TArray<MountedHw>>(reader, out _hardwares);
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
