/*
 * Wraps one AnglePair giving the error status of the dynamic measurement, under variable ID
 * ErrorVariableId. It reports category 8, the same as ErrorReportVariable, which holds the same
 * AnglePair type but uses ID 0x0e0a. The pair is written by AnglePair's serializer and read
 * through Globals.UnPack, with the outcome kept in the inherited Parsed status.
 */
using System;
using Brimeto.Types.Devices;
using Brimeto.Types;
using System.IO;

namespace DeviceMessages
{
    [VariableAttribute]
    class ErrorVariable : VariableType
    {
        private AnglePair error;  //!< Error status of dynamic measurement

        public const ushort ErrorVariableId = 0x0e10;

        public ErrorVariable()
        {
            // A default AnglePair keeps the field set, so Equals and ToBinaryStream work on a
            // newly built instance.
            error = new AnglePair();
        }

        public ErrorVariable(AnglePair error)
        {
            this.error = error;
        }

        public override int GetHashCode()
        {
            // All instances share hash 0, so two instances that compare equal never disagree on
            // their hash.
            return 0;
        }

        public override bool Equals(object obj)
        {
            if (obj == null)
                return false;

            // Another exact type, including a subclass, is handed to the base Equals and is not
            // compared by error pair.
            if (obj.GetType() != typeof(ErrorVariable))
                return base.Equals(obj);

            ErrorVariable lhs = (ErrorVariable)obj;

            if (!(this.error.Equals(lhs.error)))
                return false;

            return true;
        }

        public static bool operator ==(ErrorVariable a, ErrorVariable b)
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

        public static bool operator !=(ErrorVariable a, ErrorVariable b)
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
                // The exception from AnglePair's writer passes to the caller with its original
                // stack trace.
                throw;
            } // end of try catch block
        }
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // convert your bits to AnglePair class
                Globals.UnPack<AnglePair>(reader, out error);

                // Parsed turns Complete only after the pair has been read without error.
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // Failed is recorded before rethrowing, so callers that catch the exception still
                // find the status updated.
                Parsed = ParsedStatus.Failed;
                throw;
            } // end of try catch block
        }

        public override ushort Variable_Id
        {
            get { return ErrorVariableId; }
        }

        public override ushort Category
        {
            // Like ErrorReportVariable, this reports category 8; the other variables here report
            // 1.
            get { return 8; }
        }

        public override byte Func_InterfaceId
        {
            get { return 14; }
        }

        public AnglePair Error
        {
            get { return error; }
            set { error = value; }
        }
    }
}
