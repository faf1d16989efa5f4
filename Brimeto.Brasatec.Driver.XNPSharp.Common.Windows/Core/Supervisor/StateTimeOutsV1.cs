/*
 * Carries two TU32 timeout values for the supervisor and round-trips them through a binary stream.
 * ToBinaryStream writes SystemIdleDetachDevices and then SystemSuspend, and ParseBinaryStream
 * reads them back in the same order, setting Parsed to Complete or Failed. Equality compares both
 * values in that order, and the constant hash stays consistent with it.
 */
using System;
using System.IO;

using Brimeto.Types;
using Brimeto.Types.Devices;


namespace Brimeto.Core.Supervisor
{
    [Variable]
    class StateTimeOutsV1 : VariableType
    {
        public const UInt16 VariableId = 65295;   // 0xFF0F

        /// <summary>
        /// The defaults are 300 and 4000000000. The second fits in UInt32 (maximum 4294967295) but
        /// would overflow a signed Int32 (maximum 2147483647).
        /// </summary>
        public StateTimeOutsV1 ()
        {
            SystemIdleDetachDevices  = new TU32(300);
            SystemSuspend = new TU32 (4000000000);
        }

        public StateTimeOutsV1 (
            TU32 systemIdleDetachDevices,
            TU32 systemSuspend
            )
        {
            SystemIdleDetachDevices = systemIdleDetachDevices;
            SystemSuspend = systemSuspend;
        }

        public TU32 SystemIdleDetachDevices { get; set; }
        public TU32 SystemSuspend { get; set; }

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
                return 16;
            }
        }

        public override Byte Func_InterfaceId
        {
            get
            {
                return (Byte)DeviceTypes.Supervisor;
            }
        }

        /// <summary>
        /// With a shared hash of 0, hashed collections tell instances apart only through Equals.
        /// </summary>
        public override int GetHashCode()
        {
            return 0;
        }

        public override bool Equals(object obj)
        {
            if (obj == null)
            {
                return false;
            }

            if (obj.GetType() != typeof(StateTimeOutsV1))
            {
                return base.Equals(obj);
            }

            var other = (StateTimeOutsV1)obj;

            // Stops at the first difference, so SystemSuspend is examined only when the idle
            // values match.
            if (!this.SystemIdleDetachDevices.Equals(other.SystemIdleDetachDevices))
            {
                return false;
            }
            if (!this.SystemSuspend.Equals(other.SystemSuspend))
            {
                return false;
            }

            return true;
        }

        public static bool operator == (StateTimeOutsV1 a, StateTimeOutsV1 b)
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

        /// <summary>
        /// Written as the negation of == so the two operators can never disagree, including for
        /// null operands.
        /// </summary>
        public static bool operator != (StateTimeOutsV1 a, StateTimeOutsV1 b)
        {
            return !(a == b);
        }

        public override void ToBinaryStream (BinaryWriter writer)
        {
            try
            {
                SystemIdleDetachDevices.ToBinaryStream(writer);
                SystemSuspend.ToBinaryStream(writer);
            }
            catch(Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// Each value is read into a local and then assigned. If the second read fails, the first
        /// property already holds its new value while Parsed is Failed.
        /// </summary>
        public override void ParseBinaryStream (BinaryReader reader, int count)
        {
            try
            {
                Globals.UnPack<TU32> (reader, out TU32 systemIdleDetachDevices);
                SystemIdleDetachDevices = systemIdleDetachDevices;

                Globals.UnPack<TU32> (reader, out TU32 systemSuspend);
                SystemSuspend = systemSuspend;
                Parsed = ParsedStatus.Complete;
            }
            catch(Exception)
            {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
