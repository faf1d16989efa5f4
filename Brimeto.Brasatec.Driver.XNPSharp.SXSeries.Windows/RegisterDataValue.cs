/*
 * Pairs a register value and a data value, both TStringA, inside a device message. ToBinaryStream
 * writes the register first and the data second, so a reader has to consume them in that order.
 * Equals compares both strings, GetHashCode returns a constant, and == and != call Equals after
 * checking for a null left operand.
 */
using System;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    [DataAttribute]
    internal class RegisterDataValue : DeviceValueType
    {
        private TStringA register;

        private TStringA data;

        public const ushort ClassId = 6915;

        /// <summary>
        /// Both fields start as TStringA instances rather than null, so Equals on a default object
        /// can call through them; the two-argument constructor stores whatever it is given.
        /// </summary>
        public RegisterDataValue()
        {
            this.register = new TStringA();
            this.data = new TStringA();
        }

        public RegisterDataValue(TStringA reg, TStringA data)
        {
            this.register = reg;
            this.data = data;
        }

        public TStringA Register
        {
            get
            {
                return this.register;
            }
            set
            {
                this.register = value;
            }
        }

        public TStringA Data
        {
            get
            {
                return this.data;
            }
            set
            {
                this.data = value;
            }
        }

        public override ushort Type_Id
        {
            get
            {
                return ClassId;
            }
        }

        /// <summary>
        /// Returns one value for all instances, which keeps it consistent with Equals for any
        /// register and data contents.
        /// </summary>
        public override int GetHashCode()
        {
            return 0;
        }

        /// <summary>
        /// A mismatch in register returns false before data is compared; both must match for true.
        /// </summary>
        public override bool Equals(object obj)
        {
            if (obj == null)
            {
                return false;
            }
            if (obj.GetType() != typeof(RegisterDataValue))
            {
                return base.Equals(obj);
            }
            RegisterDataValue other = (RegisterDataValue)obj;
            if (!this.register.Equals(other.register))
            {
                return false;
            }
            if (!this.data.Equals(other.data))
            {
                return false;
            }
            return true;
        }

        public static bool operator ==(RegisterDataValue a, RegisterDataValue b)
        {
            if ((object)a == null && (object)b == null)
            {
                return true;
            }
            if ((object)a == null)
            {
                return false;
            }
            return a.Equals(b);
        }

        public static bool operator !=(RegisterDataValue a, RegisterDataValue b)
        {
            return !(a == b);
        }

        /// <summary>
        /// Register is written before data; an exception from either write reaches the caller
        /// unchanged.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                this.register.ToBinaryStream(writer);
                this.data.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                throw;
            }
        }
    }
}
