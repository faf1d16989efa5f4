/*
 * Stores a COM port name as a wide string and exposes it as a variable record with fixed
 * identifiers. ToBinaryStream writes the string, and ParseBinaryStream reads one back and updates
 * Parsed to show whether the read succeeded. Two instances are equal when their port names are
 * equal.
 */
using System;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace Brimeto.Core.WirelessNetworking
{
    [Variable]
    internal class Var_CirronetAdapter : VariableType
    {
        public TStringW ComPortName { get { return _comPortName; } set { _comPortName = value; } }
        private TStringW _comPortName;
        public const UInt16 VariableId = 64775;
        public Var_CirronetAdapter()
        {
            // Starts with an empty string object rather than null, so comparing and serializing a
            // new instance do not fail.
            _comPortName = new TStringW();
        }
        public Var_CirronetAdapter(TStringW comPortName)
        {
            _comPortName = comPortName;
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
        public override byte Func_InterfaceId
        {
            get
            {
                return 253;
            }
        }
        public override int GetHashCode()
        {
            // A constant hash agrees with Equals no matter how the port name is later changed
            // through the setter.
            return 0;
        }
        public override bool Equals(object obj)
        {
            if (obj == null)
                return false;
            // Any other runtime type, including a subclass, falls back to the base Equals instead
            // of a port-name comparison.
            if (obj.GetType() != typeof(Var_CirronetAdapter))
                return base.Equals(obj);
            Var_CirronetAdapter var = (Var_CirronetAdapter)obj;
            if (!_comPortName.Equals(var._comPortName)) return false;
            return true;
        }
        public static bool operator ==(Var_CirronetAdapter a, Var_CirronetAdapter b)
        {
            // A null left side equals only a null right side. A non-null left side defers to
            // Equals, which returns false for null.
            if (System.Object.ReferenceEquals(a, null))
            {
                return (System.Object.ReferenceEquals(b, null));
            }
            return a.Equals(b);
        }
        public static bool operator !=(Var_CirronetAdapter a, Var_CirronetAdapter b)
        {
            return !(a == b);
        }

        #region Serializable Overrides 

        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // The port name is the only payload, so the written record consists only of this
                // string's own encoding.
                this._comPortName.ToBinaryStream(writer);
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
                Globals.UnPack(reader, out _comPortName);
                // Complete is recorded only once the string has been unpacked. If the unpack
                // throws, Failed is recorded and the exception is rethrown.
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
