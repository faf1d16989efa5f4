/*
 * Pairs a signed 8-bit network number with an unsigned 8-bit lockout key as a variable record.
 * ToBinaryStream writes both values in that order, and ParseBinaryStream reads them back in the
 * same order. Two instances are equal only when both values match. Unlike the other variable
 * classes beside it, it reports a Category of 16 rather than 2, but it shares the interface id
 * 253.
 */
using System;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace Brimeto.Core.WirelessNetworking
{
    [Variable]
    internal class Var_CirronetNetwork : VariableType
    {
        public TS8 NetworkNumber { get { return _networkNumber; } set { _networkNumber = value; } }
        private TS8 _networkNumber;
        public TU8 LockoutKey { get { return _lockoutKey; } set { _lockoutKey = value; } }
        private TU8 _lockoutKey;
        public const UInt16 VariableId = 64774;
        public Var_CirronetNetwork()
        {
            // Both fields start as new default objects, so the instance can be compared or written
            // before any parse.
            _networkNumber = new TS8();
            _lockoutKey = new TU8();
        }
        public Var_CirronetNetwork(TS8 networkNumber, TU8 lockoutKey)
        {
            _networkNumber = networkNumber;
            _lockoutKey = lockoutKey;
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
                return 16;
            }
        }
        public override byte Func_InterfaceId
        {
            get
            {
                return 253;
            }
        }
        public override int GetHashCode()
        {
            // The constant hash keeps hashing consistent with Equals while both fields stay
            // mutable through their setters.
            return 0;
        }
        public override bool Equals(object obj)
        {
            if (obj == null)
                return false;
            // Objects of a different runtime type, subclasses included, are compared by the base
            // Equals instead.
            if (obj.GetType() != typeof(Var_CirronetNetwork))
                return base.Equals(obj);
            Var_CirronetNetwork var = (Var_CirronetNetwork)obj;
            // The network number is checked first and then the lockout key; a mismatch in either
            // returns false.
            if (!_networkNumber.Equals(var._networkNumber)) return false;
            if (!_lockoutKey.Equals(var._lockoutKey)) return false;
            return true;
        }
        public static bool operator ==(Var_CirronetNetwork a, Var_CirronetNetwork b)
        {
            // Two nulls compare equal, and a null left side with a non-null right side does not.
            // Otherwise Equals decides.
            if (System.Object.ReferenceEquals(a, null))
            {
                return (System.Object.ReferenceEquals(b, null));
            }
            return a.Equals(b);
        }
        public static bool operator !=(Var_CirronetNetwork a, Var_CirronetNetwork b)
        {
            return !(a == b);
        }

        #region Serializable Overrides 

        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // The network number comes before the key on the wire. Swapping these writes
                // without swapping the reads below would load each value into the other field.
                this._networkNumber.ToBinaryStream(writer);
                this._lockoutKey.ToBinaryStream(writer);
            }
            catch (System.Exception)
            {
                throw;
            }

        }
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                Globals.UnPack(reader, out _networkNumber);
                Globals.UnPack(reader, out _lockoutKey);
                // Complete is set only after both values are unpacked. A failure in either read
                // sets Failed and rethrows the exception.
                this.Parsed = ParsedStatus.Complete;
            }
            catch (System.Exception)
            {
                this.Parsed = ParsedStatus.Failed;
                throw;
            }
        }

        #endregion
    }
}
