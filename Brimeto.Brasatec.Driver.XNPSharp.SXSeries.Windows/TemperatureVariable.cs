/*
 * Wraps one TD32 air temperature as the device message variable TemperatureVariableId, category 1,
 * interface 14. The value is written through TD32's serializer and read back with Globals.UnPack,
 * which also sets the inherited Parsed status. Equality compares the held temperature, and the
 * operators handle null and identical references before calling Equals.
 */
using System;
using Brimeto.Types.Devices;
using Brimeto.Types;
using System.IO;

namespace DeviceMessages
{
    [VariableAttribute]
    class TemperatureVariable : VariableType
    {
        private TD32 temperature; //!< Air temperature

        public const ushort TemperatureVariableId = 0x0e06;

        public TemperatureVariable()
        {
            // A new instance starts with 30 rather than zero, so an unparsed TemperatureVariable
            // writes and compares as 30.
            temperature = new TD32(30);
        }

        public TemperatureVariable(TD32 temperature)
        {
            this.temperature = temperature;
        }

        public override int GetHashCode()
        {
            // Every instance hashes to 0, so instances equal by temperature always share a hash
            // code.
            return 0;
        }

        public override bool Equals(object obj)
        {
            if (obj == null)
                return false;

            // The exact type check sends subclasses and other types to the base Equals.
            if (obj.GetType() != typeof(TemperatureVariable))
                return base.Equals(obj);

            TemperatureVariable lhs = (TemperatureVariable)obj;

            if (!(this.temperature.Equals(lhs.temperature)))
                return false;

            return true;
        }

        public static bool operator ==(TemperatureVariable a, TemperatureVariable b)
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

            // Both operands are distinct and non-null here, so the temperature comparison in
            // Equals decides.
            return a.Equals(b);
        }

        public static bool operator !=(TemperatureVariable a, TemperatureVariable b)
        {
            return !(a == b);
        }

        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // convert your TD32 class to bits
                temperature.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                // TD32 write failures reach the caller unchanged, with the original stack trace.
                throw;
            } // end of try catch block
        }
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // convert your bits to TD32 class
                Globals.UnPack<TD32>(reader, out temperature);

                // Parsed becomes Complete only after UnPack has returned a temperature.
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // The status becomes Failed before the exception continues, so it reflects the
                // failed read even when the caller catches.
                Parsed = ParsedStatus.Failed;
                throw;
            } // end of try catch block
        }

        public override ushort Variable_Id
        {
            get { return TemperatureVariableId; }
        }

        public override ushort Category
        {
            get { return 1; }
        }

        public override byte Func_InterfaceId
        {
            get { return 14; }
        }

        public TD32 Temperature
        {
            get { return temperature; }
            // The setter takes any TD32 without a range check; the next ToBinaryStream writes it
            // as given.
            set { temperature = value; }
        }
    }
}
