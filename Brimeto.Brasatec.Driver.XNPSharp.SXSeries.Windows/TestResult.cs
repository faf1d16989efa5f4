/*
 * Wraps a single TBool result as a device value with type code 6658, with equality based on that
 * one field and write and read methods that each handle the same single field.
 */
using Brimeto.Types;
using Brimeto.Types.Devices;
using System;
using System.IO;
namespace DeviceMessages
{
    [Data]
    internal class TestResult : DeviceValueType
    {
        TBool result;
        /// <summary>
        /// Has to match the literal that Type_Id returns.
        /// </summary>
        public const UInt16 TypeCode = 6658;
        #region constructors
        public TestResult()
        {
            this.result = new TBool();
        }
        public TestResult(TBool result)
        {
            this.result = result;
        }
        #endregion
        #region properties
        public TBool Result
        {
            get { return result; }
            set { result = value; }
        }
        #endregion
        #region methods
        public override UInt16 Type_Id
        {
            get { return 6658; }
        }
        /// <summary>
        /// Returns the same value for every instance, so results that compare equal always share a
        /// hash code.
        /// </summary>
        public override int GetHashCode()
        {
            return 0;
        }
        public override bool Equals(object obj)
        {
            if (obj == null) return false;
            // A subclass or unrelated type is compared by base.Equals rather than by result.
            if (obj.GetType() != typeof(TestResult)) return base.Equals(obj);
            TestResult compare = (TestResult)obj;
            if (!this.result.Equals(compare.result)) return false;
            return true;
        }
        /// <summary>
        /// Null handling: both null gives true, a null on only one side gives false, otherwise
        /// left.Equals decides.
        /// </summary>
        public static bool operator ==(TestResult left, TestResult right)
        {
            if ((Object)left == null && (Object)right != null)
            {
                return false;
            }
            if ((Object)left != null)
            {
                return left.Equals(right);
            }
            return true;
        }
        public static bool operator !=(TestResult left, TestResult right)
        {
            return !(left == right);
        }
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                result.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                throw;
            }
        }
        /// <summary>
        /// Reads the one field written by ToBinaryStream, then marks the value Complete; on a throw
        /// it marks Failed and rethrows.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                Globals.UnPack(reader, out this.result);
                base.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                base.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
        #endregion
    }
}
