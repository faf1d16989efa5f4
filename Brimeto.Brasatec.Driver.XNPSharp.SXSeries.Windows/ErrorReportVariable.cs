/*
 * Holds one AnglePair describing the status of the dynamic measurement component, sent as variable
 * ErrorReportVariableId. It reports category 8, like ErrorVariable, which wraps the same AnglePair
 * type but under ID 0x0e10. Serialization delegates to AnglePair, parsing goes through
 * Globals.UnPack and sets the inherited Parsed status, and equality compares the held pair.
 */
using System;
using Brimeto.Types.Devices;
using Brimeto.Types;
using System.IO;

namespace DeviceMessages
{
    [VariableAttribute]
    class ErrorReportVariable : VariableType
    {
        private AnglePair error; //!< Status of dynamic measurement component

        public const ushort ErrorReportVariableId = 0x0e0a;

        public ErrorReportVariable()
        {
            // A default AnglePair is created so the field has a value before any parse or
            // assignment.
            error = new AnglePair();
        }

        public ErrorReportVariable(AnglePair error)
        {
            this.error = error;
        }

        public override int GetHashCode()
        {
            // Returning the same hash for all instances keeps hashing in line with Equals, which
            // compares the pair's contents.
            return 0;
        }

        public override bool Equals(object obj)
        {
            if (obj == null)
                return false;

            // An exact type check means a derived type falls through to the base Equals rather
            // than the AnglePair comparison.
            if (obj.GetType() != typeof(ErrorReportVariable))
                return base.Equals(obj);

            ErrorReportVariable lhs = (ErrorReportVariable)obj;

            if (!(this.error.Equals(lhs.error)))
                return false;

            return true;
        }

        public static bool operator ==(ErrorReportVariable a, ErrorReportVariable b)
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

        public static bool operator !=(ErrorReportVariable a, ErrorReportVariable b)
        {
            return !(a == b);
        }

        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // convert your AnglePair class to bits
                error.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                // Rethrowing unchanged lets the caller see the original failure from AnglePair's
                // serializer.
                throw;
            } // end of try catch block
        }
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // convert your bits to AnglePair class
                Globals.UnPack<AnglePair>(reader, out error);

                // Complete is set only once UnPack has filled the error pair without an exception.
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // The status records the failure, then the exception continues, so a caught error
                // still leaves Parsed as Failed.
                Parsed = ParsedStatus.Failed;
                throw;
            } // end of try catch block
        }

        public override ushort Variable_Id
        {
            get { return ErrorReportVariableId; }
        }

        public override ushort Category
        {
            // Category 8 sets this apart from the variables here that report 1; only ErrorVariable
            // shares it.
            get { return 8; }
        }

        public override byte Func_InterfaceId
        {
            get { return 14; }
        }

        public AnglePair ErrorReport
        {
            get { return error; }
            set { error = value; }
        }
    }
}
