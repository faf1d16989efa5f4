/*
 * Defines Payload, a composite value made of a TU8 interface id, a TU32 type id and a TBlob of
 * data. The command messages embed it as a field. It writes and reads these three parts in one
 * fixed order and records the parse result in Parsed. It also defines field-wise equality with
 * matching == and != operators.
 */
using System;
using System.IO;

using Brimeto.Types;
using Brimeto.Types.Devices;

namespace Brimeto.Core.CmdMgr
{
    [Data]
    class Payload : DeviceValueType
    {
        private TU8 _interfaceId;
        private TU32 _payloadTypeId;
        private TBlob _payloadData;

        /// <summary>
        /// Returned by Type_Id to identify this value type, unlike the Func_Id that message classes
        /// return.
        /// </summary>
        public const ushort TypeId = 64257;

        /// <summary>
        /// Each part gets a fresh instance, so an unparsed Payload still serializes all three
        /// fields.
        /// </summary>
        public Payload()
        {
            InterfaceId = new TU8();
            PayloadTypeId = new TU32();
            PayloadData = new TBlob();
        }

        public Payload(TU8 interfaceId, TU32 payloadTypeId, TBlob payloadData)
        {
            InterfaceId = interfaceId;
            PayloadTypeId = payloadTypeId;
            PayloadData = payloadData;
        }

        public TU8 InterfaceId
        {
            get { return _interfaceId; }
            set { _interfaceId = value; }
        }

        public TU32 PayloadTypeId
        {
            get { return _payloadTypeId; }
            set { _payloadTypeId = value; }
        }

        public TBlob PayloadData
        {
            get { return _payloadData; }
            set { _payloadData = value; }
        }

        public override ushort Type_Id
        {
            get { return Payload.TypeId; }
        }

        /// <summary>
        /// Returns 0 for every instance, so equal payloads always share a hash as Equals requires.
        /// In exchange, every Payload lands in the same bucket of a hash-based collection.
        /// </summary>
        public override int GetHashCode()
        {
            return 0;
        }

        /// <summary>
        /// Compares field by field only when the runtime type is exactly Payload, so a subclass
        /// instance falls through to base.Equals. A null argument returns false.
        /// </summary>
        public override bool Equals(object obj)
        {
            if (obj == null)
                return false;

            if (obj.GetType() == typeof(Payload))
            {
                Payload p = obj as Payload;
                if (this.InterfaceId.Equals(p.InterfaceId) &&
                    this.PayloadTypeId.Equals(p.PayloadTypeId) &&
                    this.PayloadData.Equals(p.PayloadData))
                    return true;
                else
                    return false;
            }
            return base.Equals(obj);
        }

        public static bool operator ==(Payload a, Payload b)
        {
            // The casts to object make these null tests skip this operator and avoid recursion.
            // Object.Equals then returns true only when both sides are null, for example null ==
            // null is true and p == null is false.
            if ((object)a == null || ((object)b == null))
            {
                return Object.Equals(a, b);
            }
            return a.Equals(b);
        }

        public static bool operator !=(Payload a, Payload b)
        {
            // Defined as the negation of ==, so the two operators always give opposite answers.
            return !(a == b);
        }

        /// <summary>
        /// The order InterfaceId, PayloadTypeId, PayloadData must match ParseBinaryStream, which
        /// reads the same three fields in that sequence.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                InterfaceId.ToBinaryStream(writer);
                PayloadTypeId.ToBinaryStream(writer);
                PayloadData.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                throw;
            }
        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                Globals.UnPack<TU8>(reader, out this._interfaceId);
                Globals.UnPack<TU32>(reader, out this._payloadTypeId);
                Globals.UnPack<TBlob>(reader, out this._payloadData);
                this.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // Fields unpacked before the failing step keep their new values while Parsed is
                // Failed.
                this.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
