/*
 * Holds an AnglePairValue giving the station translation relative to the dynamic level, sent as
 * the variable TranslationVariableId with category 1 and interface 14. Writing delegates to
 * AnglePairValue's own serializer, and reading goes through Globals.UnPack, which also sets the
 * inherited Parsed status to Complete or Failed. Two instances are equal when their translation
 * values are equal; the == and != operators deal with null first.
 */
using System;
using Brimeto.Types.Devices;
using Brimeto.Types;
using System.IO;

namespace DeviceMessages
{
    [VariableAttribute]
    class TranslationVariable : VariableType
    {
        private AnglePairValue translation;  //!< Station translation relative to dynamic level

        public const ushort TranslationVariableId = 0x0e07;

        public TranslationVariable()
        {
            // A default AnglePairValue gives the field a value before any parse or assignment.
            translation = new AnglePairValue();
        }

        public TranslationVariable(AnglePairValue translation)
        {
            this.translation = translation;
        }

        public override int GetHashCode()
        {
            // The constant hash stays consistent with the value-based Equals below, whatever
            // translation is held.
            return 0;
        }

        public override bool Equals(object obj)
        {
            if (obj == null)
                return false;

            // Only an exact TranslationVariable is compared by translation; any other type goes to
            // the base class's Equals.
            if (obj.GetType() != typeof(TranslationVariable))
                return base.Equals(obj);

            TranslationVariable lhs = (TranslationVariable)obj;

            if (!(this.translation.Equals(lhs.translation)))
                return false;

            return true;
        }

        public static bool operator ==(TranslationVariable a, TranslationVariable b)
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

            // Reached only with two distinct non-null references, so Equals compares the
            // translation values.
            return a.Equals(b);
        }

        public static bool operator !=(TranslationVariable a, TranslationVariable b)
        {
            return !(a == b);
        }

        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // convert your AnglePairValue class to bits
                translation.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                // The bare throw keeps the original exception and stack trace from the
                // AnglePairValue writer.
                throw;
            } // end of try catch block
        }
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // convert your bits to AnglePairValue class
                Globals.UnPack<AnglePairValue>(reader, out translation);

                // Complete is set only once the whole AnglePairValue has been read without error.
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // Failed is recorded before rethrowing, so a caught exception still leaves the
                // variable marked as not parsed.
                Parsed = ParsedStatus.Failed;
                throw;
            } // end of try catch block
        }

        public override ushort Variable_Id
        {
            get { return TranslationVariableId; }
        }

        public override ushort Category
        {
            get { return 1; }
        }

        public override byte Func_InterfaceId
        {
            get { return 14; }
        }

        public AnglePairValue Translation
        {
            get { return translation; }
            // Assigning replaces the whole translation value; the next ToBinaryStream writes the
            // new one.
            set { translation = value; }
        }
    }
}
