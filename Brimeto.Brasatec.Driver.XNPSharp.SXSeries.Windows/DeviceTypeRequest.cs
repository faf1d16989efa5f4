/*
 * Holds a device-type request as a device value with type code 6659, made of a device type and a
 * test flag. Equality compares both fields, and == and != rest on Equals with the same null
 * handling as the other value types here. ToBinaryStream writes the device type first and the flag
 * second.
 */
using Brimeto.Types;
using Brimeto.Types.Devices;
using System;
using System.IO;
namespace DeviceMessages
{
    [Data]
    internal class DeviceTypeRequest : DeviceValueType
    {
        TU8 deviceType;
        TBool doTest;
        /// <summary>
        /// Has to match the literal returned by Type_Id, since the value is kept in both places.
        /// </summary>
        public const UInt16 TypeCode = 6659;
        #region constructors
        public DeviceTypeRequest()
        {
            this.deviceType = new TU8();
            // The test flag starts out explicitly false until a caller sets it.
            this.doTest = new TBool(false);
        }
        public DeviceTypeRequest(TU8 devicetype, TBool dotest)
        {
            this.deviceType = devicetype;
            this.doTest = dotest;
        }
        #endregion
        #region properties
        public TU8 DeviceType
        {
            get { return deviceType; }
            set { deviceType = value; }
        }
        public TBool DoTest
        {
            get { return doTest; }
            set { doTest = value; }
        }
        #endregion
        #region methods
        public override UInt16 Type_Id
        {
            get { return 6659; }
        }
        /// <summary>
        /// A constant result for every instance keeps equal requests on equal hash codes.
        /// </summary>
        public override int GetHashCode()
        {
            return 0;
        }
        public override bool Equals(object obj)
        {
            if (obj == null) return false;
            // Exact type match only; other types fall back to base.Equals.
            if (obj.GetType() != typeof(DeviceTypeRequest)) return base.Equals(obj);
            DeviceTypeRequest compare = (DeviceTypeRequest)obj;
            if (!this.deviceType.Equals(compare.deviceType)) return false;
            if (!this.doTest.Equals(compare.doTest)) return false;
            return true;
        }
        /// <summary>
        /// Both null compares equal; exactly one null compares unequal; otherwise the result is
        /// left.Equals(right).
        /// </summary>
        public static bool operator ==(DeviceTypeRequest left, DeviceTypeRequest right)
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
        public static bool operator !=(DeviceTypeRequest left, DeviceTypeRequest right)
        {
            return !(left == right);
        }
        /// <summary>
        /// Field order on the wire: device type, then test flag.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                deviceType.ToBinaryStream(writer);
                doTest.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                throw;
            }
        }
        #endregion
    }
}
