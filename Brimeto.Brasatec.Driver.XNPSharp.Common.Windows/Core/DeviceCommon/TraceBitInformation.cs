/*
 * Holds one trace bit's number, name and description as a device value with no header of its own,
 * so it is written and read inside an enclosing value. The writer emits the three fields in a
 * fixed order, and the parser reads them back in that same order, then sets Parsed to Complete, or
 * to Failed before rethrowing. Equality compares all three fields, and the == and != operators
 * both go through Equals.
 */
using System;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace Brimeto.Core.DeviceCommon
{
    [Data]
    class TraceBitInformation : DeviceValueType
    {
        private TU8 bitNumber;
        private TStringA bitName;
        private TStringA bitDescription;

        public const ushort TypeId = 13906;
        
        /// <summary>
        /// Each field gets a fresh empty instance, because Equals and ToBinaryStream call members
        /// on every field and would throw on a null one.
        /// </summary>
        public TraceBitInformation() : base()
        {
            bitNumber = new TU8();
            bitName = new TStringA();
            bitDescription = new TStringA();
        }

        /// <summary>
        /// The given references are stored without a null check, so passing null here makes a later
        /// Equals or ToBinaryStream throw when it reaches that field.
        /// </summary>
        public TraceBitInformation(TU8 bitNumber, TStringA bitName, TStringA bitDescription) : base()
        {
            this.bitNumber = bitNumber;
            this.bitName = bitName;
            this.bitDescription = bitDescription;
        }

        public TU8 BitNumber
        {
            get { return bitNumber; }
            set { bitNumber = value; }
        }

        public TStringA BitName
        {
            get { return bitName; }
            set { bitName = value; }
        }

        public TStringA BitDescription
        {
            get { return bitDescription; }
            set { bitDescription = value; }
        }

        public override ushort Type_Id
        {
            get { return TypeId; }
        }

        #region "Equality Overrides"
        /// <summary>
        /// A constant hash keeps GetHashCode consistent with the field-based Equals, since any two
        /// instances share the same hash.
        /// </summary>
        public override int GetHashCode()
        {
            return 0;
        }

        public override bool Equals(object obj)
        {
            if (obj == null) return false;
            // Any other runtime type, a subclass included, skips the field comparison and uses the
            // base class comparison.
            if (obj.GetType() != typeof (TraceBitInformation)) return base.Equals(obj);

            var objT = (TraceBitInformation) obj;

            if (!bitNumber.Equals(objT.bitNumber)) return false;
            if (!bitName.Equals(objT.bitName)) return false;
            if (!bitDescription.Equals(objT.bitDescription)) return false;

            return true;
        }

        public static bool operator ==(TraceBitInformation a, TraceBitInformation b)
        {
            // Both null gives true; a null with b set gives false; otherwise a.Equals(b) decides,
            // and it returns false when b is null.
            return ((object) a == null && (object) b == null) || (((object) a != null) && a.Equals(b));
        }

        public static bool operator !=(TraceBitInformation a, TraceBitInformation b)
        {
            return !(a == b);
        }
        #endregion

        #region Binary Serialization

        public override void ToBinaryStream(System.IO.BinaryWriter writer)
        {

            // An exception from any field writer reaches the caller unchanged, and fields already
            // written are not taken back.
            try
            {
                //class has no header, it is a subdevicevalue
                bitNumber.ToBinaryStream(writer);
                bitName.ToBinaryStream(writer);
                bitDescription.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                throw;
            }            
        }

        public override void ParseBinaryStream(System.IO.BinaryReader reader, int count)
        {
            try
            {
                // The read order must match the write order in ToBinaryStream (number, name,
                // description), or the fields pick up each other's bytes.
                Globals.UnPack(reader, out bitNumber);
                Globals.UnPack(reader, out bitName);
                Globals.UnPack(reader, out bitDescription);
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // Failed is recorded before the rethrow so callers that catch the exception can
                // still see that this value is not valid.
                Parsed = ParsedStatus.Failed;
                //indicate that we are not valid
                throw;
            }
            return;
        }

        #endregion
    }
}
