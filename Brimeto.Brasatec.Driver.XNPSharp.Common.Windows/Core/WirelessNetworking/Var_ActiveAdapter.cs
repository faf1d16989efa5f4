/*
 * Wraps one LinkTypeInstance as a variable record that can be compared and sent through binary
 * streams. ToBinaryStream writes the adapter, and ParseBinaryStream reads it back in the same
 * order and records in Parsed whether the read worked. Equality depends on the adapter alone.
 */
using System;
using System.IO;
using Brimeto.Core.Supervisor;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace Brimeto.Core.WirelessNetworking
{
    [Variable]
    internal class Var_ActiveAdapter : VariableType
    {
        public LinkTypeInstance Adapter { get { return _adapter; } set { _adapter = value; } }
        private LinkTypeInstance _adapter;
        public const UInt16 VariableId = 64772;
        public Var_ActiveAdapter()
        {
            // The default constructor puts in an empty instance rather than null, so Equals and
            // ToBinaryStream have an object to call on before anything is parsed.
            _adapter = new LinkTypeInstance();
        }
        public Var_ActiveAdapter(LinkTypeInstance adapter)
        {
            _adapter = adapter;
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
        /// <summary>
        /// A constant hash stays consistent with Equals, whose result depends on contents that can
        /// change through the setter. The cost is that every instance falls into the same hash
        /// bucket.
        /// </summary>
        public override int GetHashCode()
        {
            return 0;
        }
        public override bool Equals(object obj)
        {
            if (obj == null)
                return false;
            // Objects of any other runtime type, subclasses included, are judged by the base
            // Equals instead of by adapter contents.
            if (obj.GetType() != typeof(Var_ActiveAdapter))
                return base.Equals(obj);
            Var_ActiveAdapter var = (Var_ActiveAdapter)obj;
            if (!_adapter.Equals(var._adapter)) return false;
            return true;
        }
        public static bool operator ==(Var_ActiveAdapter a, Var_ActiveAdapter b)
        {
            // Two nulls compare equal. A null left side against a non-null right side is unequal.
            // A non-null left side defers to Equals, which returns false for a null right side.
            if (System.Object.ReferenceEquals(a, null))
            {
                return (System.Object.ReferenceEquals(b, null));
            }
            return a.Equals(b);
        }
        public static bool operator !=(Var_ActiveAdapter a, Var_ActiveAdapter b)
        {
            return !(a == b);
        }

        #region Serializable Overrides 

        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                _adapter.ToBinaryStream(writer);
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
                // Parsed becomes Complete only after the unpack returns. If the unpack throws, the
                // status is set to Failed and the same exception goes on to the caller.
                Globals.UnPack(reader, out _adapter);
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
