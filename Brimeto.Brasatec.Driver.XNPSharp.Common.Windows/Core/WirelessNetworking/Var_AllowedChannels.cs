/*
 * Holds the allowed channel lists for the 2.4 GHz and 5 GHz bands together with a regulatory
 * domain, as a variable record that is compared field by field. It is serialized as a fixed
 * sequence: the 2.4 GHz array, then the 5 GHz array, then the domain written as an enum.
 * ParseBinaryStream reads the same three items in the same order, so a change to one method has to
 * be mirrored in the other.
 */
using System;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace Brimeto.Core.WirelessNetworking
{
    [Variable]
    internal class Var_AllowedChannels : VariableType
    {
        /// <summary>
        /// The public properties take and return plain TU16 arrays while the fields stay
        /// TArray&lt;TU16&gt;. Both directions go through explicit conversions between the two
        /// types.
        /// </summary>
        public TU16[] Band24GHz { get { return (TU16[])_band24GHz; } set { _band24GHz = (TArray<TU16>)value; } }
        private TArray<TU16> _band24GHz;
        public TU16[] Band5GHz { get { return (TU16[])_band5GHz; } set { _band5GHz = (TArray<TU16>)value; } }
        private TArray<TU16> _band5GHz;
        public RegulatoryDomain RegulatoryDomain { get { return _regulatoryDomain; } set { _regulatoryDomain = value; } }
        private RegulatoryDomain _regulatoryDomain;
        public const UInt16 VariableId = 64773;
        /// <summary>
        /// Empty arrays and the WorldWide domain are the defaults, so a new instance can be
        /// compared or written without null fields.
        /// </summary>
        public Var_AllowedChannels()
        {
            _band24GHz = new TArray<TU16>();
            _band5GHz = new TArray<TU16>();
            _regulatoryDomain = RegulatoryDomain.WorldWide;
        }
        public Var_AllowedChannels(TArray<TU16> band24GHz, TArray<TU16> band5GHz, RegulatoryDomain regulatoryDomain)
        {
            _band24GHz = band24GHz;
            _band5GHz = band5GHz;
            _regulatoryDomain = regulatoryDomain;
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
        /// A constant hash stays consistent with Equals even though every field can be changed
        /// through its setter.
        /// </summary>
        public override int GetHashCode()
        {
            return 0;
        }
        public override bool Equals(object obj)
        {
            if (obj == null)
                return false;
            if (obj.GetType() != typeof(Var_AllowedChannels))
                return base.Equals(obj);
            Var_AllowedChannels var = (Var_AllowedChannels)obj;
            // All three fields must match for equality. They are checked in declaration order, and
            // the first mismatch returns false.
            if (!_band24GHz.Equals(var._band24GHz)) return false;
            if (!_band5GHz.Equals(var._band5GHz)) return false;
            if (!_regulatoryDomain.Equals(var._regulatoryDomain)) return false;
            return true;
        }
        public static bool operator ==(Var_AllowedChannels a, Var_AllowedChannels b)
        {
            // Two nulls are equal, and a null on the left alone is unequal. Otherwise the result
            // comes from Equals, which rejects a null argument.
            if (System.Object.ReferenceEquals(a, null))
            {
                return (System.Object.ReferenceEquals(b, null));
            }
            return a.Equals(b);
        }
        public static bool operator !=(Var_AllowedChannels a, Var_AllowedChannels b)
        {
            return !(a == b);
        }

        #region Serializable Overrides 

        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                this._band24GHz.ToBinaryStream(writer);
                this._band5GHz.ToBinaryStream(writer);
                // The domain comes after both arrays on the wire. ReadEnum in ParseBinaryStream
                // expects it in exactly this position.
                CalrivoSerializeRoot.WriteEnum<RegulatoryDomain>(this._regulatoryDomain, writer);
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
                Globals.UnPack(reader, out _band24GHz);
                Globals.UnPack(reader, out _band5GHz);
                // The value from ReadEnum is cast back to RegulatoryDomain before it is stored.
                this._regulatoryDomain = (RegulatoryDomain)CalrivoSerializeRoot.ReadEnum<RegulatoryDomain>(reader);
                // Complete is set only after all three reads succeed. Any exception along the way
                // marks the variable Failed and is rethrown to the caller.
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
