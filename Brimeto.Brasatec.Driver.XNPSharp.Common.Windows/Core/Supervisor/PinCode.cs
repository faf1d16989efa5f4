/*
 * Models a supervisor variable holding a TStringA PIN value and a TU8 count of remaining tries,
 * and writes them to a binary stream. Its fixed overrides report the identifier, category and
 * device interface. ToBinaryStream writes the PIN before the counter, and equality requires both
 * values to match, with a constant hash kept consistent with it.
 */
using System;
using System.IO;

using Brimeto.Types;
using Brimeto.Types.Devices;

namespace Brimeto.Core.Supervisor
{
    [Variable]
    class PinCode : VariableType
    {
        public const UInt16 VariableId = 65301;   // 0xFF15

        /// <summary>
        /// Defaults to the PIN "0000" and 10 remaining tries, so a new instance always has non-null
        /// fields to write and compare.
        /// </summary>
        public PinCode ()
        {
            PinCodeValue = new TStringA ("0000");
            PinTriesLeft = new TU8 ((byte)10);
        }

        public PinCode (
            TStringA pinCodeValue,
            TU8 pinTriesLeft
            )
        {
            PinCodeValue = pinCodeValue;
            PinTriesLeft = pinTriesLeft;
        }

        public TStringA PinCodeValue { get; set; }
        public TU8 PinTriesLeft { get; set; }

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
                return 16;
            }
        }

        public override Byte Func_InterfaceId
        {
            get
            {
                return (Byte)DeviceTypes.Supervisor;
            }
        }

        public override int GetHashCode()
        {
            return 0;
        }

        public override bool Equals(object obj)
        {
            if (obj == null)
            {
                return false;
            }

            if (obj.GetType() != typeof(PinCode))
            {
                return base.Equals(obj);
            }

            var other = (PinCode)obj;

            // The PIN text is compared first, and the tries count decides the result only when the
            // PINs are equal.
            if (!PinCodeValue.Equals(other.PinCodeValue))
            {
                return false;
            }
            if (!PinTriesLeft.Equals(other.PinTriesLeft))
            {
                return false;
            }

            return true;
        }

        /// <summary>
        /// For example, when a PinCode is compared with null, the left side is non-null, so
        /// Equals(null) runs and returns false.
        /// </summary>
        public static bool operator == (PinCode a, PinCode b)
        {
            // If both are null, return true.
            if (((object)a == null) && ((object)b == null))
            {
                return true;
            }

            // If only the left one is null, return false.
            if ((object)a == null)
            {
                return false;
            }

            return a.Equals(b);
        }

        public static bool operator != (PinCode a, PinCode b)
        {
            return !(a == b);
        }

        /// <summary>
        /// Writes the PIN and then the tries count, so a reader must consume them in that order.
        /// </summary>
        public override void ToBinaryStream (BinaryWriter writer)
        {
            try
            {
                PinCodeValue.ToBinaryStream(writer);
                PinTriesLeft.ToBinaryStream(writer);
            }
            catch(Exception)
            {
                throw;
            }
        }
    }
}
