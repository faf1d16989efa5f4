/*
 * Holds a pair of 16-bit trace codes, a lowest and a highest, as a device value with no header of
 * its own. It serializes as the two codes back to back, lowest first, and parses them in that same
 * order. After parsing it sets Parsed to Complete, or to Failed before rethrowing. The code keeps
 * no ordering between the two values: they are stored, compared and written as given. Equality
 * compares both codes, and the == and != operators go through Equals.
 */
using System;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace Brimeto.Core.DeviceCommon
{
    [Data]
    class TraceCodeWindow : DeviceValueType
    {
        private TU16 lowestCode;
        private TU16 highestCode;

        public const ushort TypeId = 64622;

        /// <summary>
        /// Both codes start as fresh empty instances so Equals and serialization never call into a
        /// null field.
        /// </summary>
        public TraceCodeWindow()
        {
            this.lowestCode = new TU16();
            this.highestCode = new TU16();
        }

        /// <summary>
        /// The arguments are stored as given, without null or range checks.
        /// </summary>
        public TraceCodeWindow(TU16 lowestCode, TU16 highestCode)
        {
            this.lowestCode = lowestCode;
            this.highestCode = highestCode;
        }

        public TU16 LowestCode
        {
            get { return lowestCode; }
            set { lowestCode = value; }
        }

        public TU16 HighestCode
        {
            get { return highestCode; }
            set { highestCode = value; }
        }

        public override ushort Type_Id
        {
            get { return TypeId; }
        }

        #region "Equality Overrides"
        /// <summary>
        /// A constant hash stays consistent with the value-based Equals, because equal instances
        /// always hash alike.
        /// </summary>
        public override int GetHashCode()
        {
            return 0;
        }

        public override bool Equals(object obj)
        {
            if (obj == null) return false;
            // Any other runtime type, a subclass included, is compared by the base class instead
            // of by the two codes.
            if (obj.GetType() != typeof (TraceCodeWindow)) return base.Equals(obj);

            var objT = (TraceCodeWindow) obj;

            if (!lowestCode.Equals(objT.lowestCode)) return false;
            if (!highestCode.Equals(objT.highestCode)) return false;

            return true;
        }

        public static bool operator ==(TraceCodeWindow a, TraceCodeWindow b)
        {
            // True when both are null, false when only a is null, otherwise the result of
            // a.Equals(b).
            return ((object) a == null && (object) b == null) || (((object) a != null) && a.Equals(b));
        }

        public static bool operator !=(TraceCodeWindow a, TraceCodeWindow b)
        {
            return !(a == b);
        }
        #endregion

        #region Binary Serialization

        public override void ToBinaryStream(System.IO.BinaryWriter writer)
        {

            try
            {
                //class has no header, it is a subdevicevalue
                lowestCode.ToBinaryStream(writer);
                highestCode.ToBinaryStream(writer);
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
                // Lowest is read before highest to mirror the write order; swapping these would
                // swap the window's bounds.
                Globals.UnPack(reader, out lowestCode);
                Globals.UnPack(reader, out highestCode);
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // Failed is set before the rethrow so the object reports itself as not valid to
                // anyone who catches the exception.
                Parsed = ParsedStatus.Failed;
                //indicate that we are not valid
                throw;
            }
            return;
        }

        #endregion
    }
}
