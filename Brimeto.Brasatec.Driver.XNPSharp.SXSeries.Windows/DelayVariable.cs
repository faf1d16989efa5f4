/*
 * Wraps a single TS32 delay, described in seconds, as the device message variable DelayVariableId.
 * The value is written with TS32's serializer and read back through Globals.UnPack, which also
 * sets the inherited Parsed status to Complete or Failed. Two instances are equal when their
 * delays are equal, and the operators handle null before calling Equals.
 */
using System;
using Brimeto.Types.Devices;
using Brimeto.Types;
using System.IO;

namespace DeviceMessages
{
    [VariableAttribute]
    class DelayVariable : VariableType
    {
        private TS32 delay;  //!< Predicted delay in seconds

        public const ushort DelayVariableId = 0x0e08;

        public DelayVariable()
        {
            // A new instance starts at 220 rather than zero, so an unparsed DelayVariable
            // serializes and compares as 220.
            delay = new TS32(220);
        }

        public DelayVariable(TS32 delay)
        {
            this.delay = delay;
        }

        public override int GetHashCode()
        {
            // Every instance hashes to 0, which stays consistent with the value-based Equals
            // whatever delay is held.
            return 0;
        }

        public override bool Equals(object obj)
        {
            if (obj == null)
                return false;

            // GetType is compared exactly, so a derived type goes to the base Equals instead of
            // the delay comparison.
            if (obj.GetType() != typeof(DelayVariable))
                return base.Equals(obj);

            DelayVariable lhs = (DelayVariable)obj;

            if (!(this.delay.Equals(lhs.delay)))
                return false;

            return true;
        }

        public static bool operator ==(DelayVariable a, DelayVariable b)
        {
            // If both are null, or both are same instance, return true.
            if (System.Object.ReferenceEquals(a, b))
            {
                return true;
            }

            // If one is null, but not both, return false.
            if (((object)a == null) || ((object)b == null))
            {
                return false;
            }

            return a.Equals(b);
        }

        public static bool operator !=(DelayVariable a, DelayVariable b)
        {
            return !(a == b);
        }

        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // convert your TS32 class to bits
                delay.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                // The bare throw keeps the original stack trace; the writer may already hold part
                // of the output.
                throw;
            } // end of try catch block
        }
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // convert your bits to TS32 class
                Globals.UnPack<TS32>(reader, out delay);

                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // Status is set to Failed first, then the exception is rethrown, so callers can
                // inspect Parsed as well as catch.
                Parsed = ParsedStatus.Failed;
                throw;
            } // end of try catch block
        }

        public override ushort Variable_Id
        {
            get { return DelayVariableId; }
        }

        public override ushort Category
        {
            get { return 1; }
        }

        public override byte Func_InterfaceId
        {
            get { return 14; }
        }

        public TS32 Delay
        {
            get { return delay; }
            // Assignment replaces the delay with no range check; the next ToBinaryStream writes
            // whatever was set.
            set { delay = value; }
        }
    }
}
