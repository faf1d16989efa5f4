/*
 * Holds one TD64 tilt angle as a device message variable identified by AngleVariableId, with fixed
 * category and interface numbers. ToBinaryStream writes the angle through TD64's own serializer,
 * and ParseBinaryStream reads it back with Globals.UnPack and records the outcome in the inherited
 * Parsed status. Equality compares the held angle, and the == and != operators reach Equals only
 * after handling null and identical references.
 */
using System;
using Brimeto.Types.Devices;
using Brimeto.Types;
using System.IO;

namespace DeviceMessages
{
    [VariableAttribute]
    class AngleVariable : VariableType
    {
        private TD64 angle;  //!< Tilt angle

        public const ushort AngleVariableId = 0x0e05;

        public AngleVariable()
        {
            // Starting at 0.0 gives the field a value, so Equals and ToBinaryStream can run before
            // any parse has filled it.
            angle = new TD64(0.0);
        }

        public AngleVariable(TD64 angle)
        {
            this.angle = angle;
        }

        public override int GetHashCode()
        {
            // A constant hash keeps equal instances hashing alike, since Equals compares the angle
            // and not the reference.
            return 0;
        }

        public override bool Equals(object obj)
        {
            if (obj == null)
                return false;

            // Only an object of exactly this type is compared by angle; any other type, a subclass
            // included, is left to the base class's Equals.
            if (obj.GetType() != typeof(AngleVariable))
                return base.Equals(obj);

            AngleVariable lhs = (AngleVariable)obj;

            if (!(this.angle.Equals(lhs.angle)))
                return false;

            return true;
        }

        public static bool operator ==(AngleVariable a, AngleVariable b)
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

            // Reached only with two distinct non-null references, so the field comparison in
            // Equals decides the result.
            return a.Equals(b);
        }

        public static bool operator !=(AngleVariable a, AngleVariable b)
        {
            return !(a == b);
        }

        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // convert your TD64 class to bits
                angle.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                throw;
            } // end of try catch block
        }
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // convert your bits to TD64 class
                Globals.UnPack<TD64>(reader, out angle);

                // Parsed becomes Complete only after UnPack returns without throwing.
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // A failed read marks the status Failed before the same exception goes on to the
                // caller.
                Parsed = ParsedStatus.Failed;
                throw;
            } // end of try catch block
        }

        public override ushort Variable_Id
        {
            get { return AngleVariableId; }
        }

        public override ushort Category
        {
            get { return 1; }
        }

        public override byte Func_InterfaceId
        {
            get { return 14; }
        }

        public TD64 Angle
        {
            get { return angle; }
            set { angle = value; }
        }
    }
}
