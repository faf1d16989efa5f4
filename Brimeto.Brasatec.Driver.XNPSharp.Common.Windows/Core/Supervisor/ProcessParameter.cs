/*
 * Represents one named parameter of a local process as a pair of strings that can be compared and
 * sent in binary. Name is written before Value, and parsing reads them back in that order and
 * records whether it finished.
 */
using Brimeto.Core.CommonTypes;
using Brimeto.Core.DeviceCommon;

using Brimeto.Types;
using Brimeto.Types.Devices;
using System.IO;
using Brimeto.Core.SupervisorDiagnostic;
using Brimeto.Core.WirelessNetworking;

namespace Brimeto.Core.Supervisor
{
///<summary>[Process parameter settings, applied for local processes only]</summary>
    [Brimeto.Types.Data]
    internal class ProcessParameter : Brimeto.Types.Devices.DeviceValueType
    {
        public ProcessParameter()
        {
            // Both fields start as new objects rather than null, since Equals and ToBinaryStream
            // call into them directly.
            this.__Name = new Brimeto.Types.TStringA();//[Parameter name]
            this.__Value = new Brimeto.Types.TStringA();//[Parameter value]
        }
        /// <param name="name">[Parameter name]</param>
        /// <param name="value">[Parameter value]</param>
        public ProcessParameter(Brimeto.Types.TStringA name, Brimeto.Types.TStringA value)
        {
            this.__Name = name;
            this.__Value = value;
        }

        Brimeto.Types.TStringA __Name;
        /// <summary>[Parameter name]</summary>
        public Brimeto.Types.TStringA Name { get { return this.__Name; } set { this.__Name = value; } }

        Brimeto.Types.TStringA __Value;
        /// <summary>[Parameter value]</summary>
        public Brimeto.Types.TStringA Value { get { return this.__Value; } set { this.__Value = value; } }

        public const ushort TypeId = 65287;
        public override ushort Type_Id { get { return TypeId; } }
        public override int GetHashCode()
        {
            // Every instance hashes to 0, so equal parameters always share a hash while Equals
            // does the real comparison.
            return 0;
        }
        public override bool Equals(object obj)
        {
            if (obj == null)
                return false;
            if (obj.GetType() == typeof(ProcessParameter))
            {
                ProcessParameter v = (ProcessParameter)obj;
                // Name is compared before Value, and the first mismatch ends the check.
                if (!this.__Name.Equals(v.__Name)) return false;
                if (!this.__Value.Equals(v.__Value)) return false;
                return true;
            }
            return base.Equals(obj);
        }
        public static bool operator ==(ProcessParameter a, ProcessParameter b)
        {
            // Null on both sides counts as equal, and null only on the left is unequal; a non-null
            // left defers to Equals, which rejects a null right.
            if ((object)a == null && (object)b == null)
                return true;
            if ((object)a == null)
                return false;
            return a.Equals(b);  
        }
        public static bool operator !=(ProcessParameter a, ProcessParameter b)
        {
            return !(a == b);
        }
        public override void ToBinaryStream(System.IO.BinaryWriter writer) { try {
// Writes Name then Value; ParseBinaryStream depends on this same order.
this.__Name.ToBinaryStream(writer);//[Parameter name]
this.__Value.ToBinaryStream(writer);//[Parameter value]
} catch(System.Exception) {throw;} }
        public override void ParseBinaryStream(System.IO.BinaryReader reader, int count) { try {
//[Parameter name]
Globals.UnPack(reader, out this.__Name);
//[Parameter value]
Globals.UnPack(reader, out this.__Value);
// This line is reached only when both strings have unpacked; on any exception the catch sets
// Failed and rethrows.
this.Parsed = ParsedStatus.Complete;
} catch(System.Exception) {this.Parsed = ParsedStatus.Failed; throw;} }
    }
}
