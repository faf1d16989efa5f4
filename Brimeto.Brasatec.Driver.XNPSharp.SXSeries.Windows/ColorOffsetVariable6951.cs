/*
 * Holds a red, green and blue offset as TS32 values and identifies itself to the VariableType
 * machinery through a fixed id, category and interface id. Instances start with all offsets at
 * zero or take three supplied values, and the properties read and replace each one freely.
 * Equality compares the three offsets in order, and the == and != operators settle the null cases
 * before deferring to Equals.
 */
using System;
using Brimeto.Types.Devices;
using Brimeto.Types;

namespace DeviceMessages
{
    [Obsolete()]
    [Variable()]
    internal class ColorOffsetVariable6951 : VariableType
    {
        /// <summary>
        /// Both constructors assign all three offset fields, so none is unset when the properties
        /// or Equals read it.
        /// </summary>
        private TS32 pOffsetRed;
        private TS32 pOffsetGreen;
        private TS32 pOffsetBlue;
        /// <summary>
        /// Same number that Variable_Id returns, so callers can match the id without an instance.
        /// </summary>
        public const UInt16 Code = 6951;

        public ColorOffsetVariable6951()
        {
            this.pOffsetRed = new TS32(0);
            this.pOffsetGreen = new TS32(0);
            this.pOffsetBlue = new TS32(0);
        }

        /// <summary>
        /// Stores the arguments as given, with no range check.
        /// </summary>
        public ColorOffsetVariable6951(TS32 offsetRed, TS32 offsetGreen, TS32 offsetBlue)
        {
            this.pOffsetRed = offsetRed;
            this.pOffsetGreen = offsetGreen;
            this.pOffsetBlue = offsetBlue;
        }

        public TS32 RedOffset
        {
            get
            {
                return this.pOffsetRed;
            }
            set
            {
                this.pOffsetRed = value;
            }
        }

        public TS32 GreenOffset
        {
            get
            {
                return this.pOffsetGreen;
            }
            set
            {
                this.pOffsetGreen = value;
            }
        }

        public TS32 BlueOffset
        {
            get
            {
                return this.pOffsetBlue;
            }
            set
            {
                this.pOffsetBlue = value;
            }
        }

        public override ushort Variable_Id
        {
            get
            {
                return 6951;
            }
        }

        public override ushort Category
        {
            get
            {
                return 1;
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return 27;
            }
        }

        /// <summary>
        /// A constant hash stays consistent with Equals whatever the offsets are, because any two
        /// equal objects share it.
        /// </summary>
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
            // Any other runtime type, a subclass included, goes to the base comparison instead of
            // the offset check.
            if (obj.GetType() != typeof(ColorOffsetVariable6951))
            {
                return base.Equals(obj);
            }
            ColorOffsetVariable6951 objcls_2 = ((ColorOffsetVariable6951)(obj));
            // Offsets are compared red, then green, then blue, and the first mismatch returns
            // false.
            if (!this.pOffsetRed.Equals(objcls_2.pOffsetRed))
            {
                return false;
            }
            if (!this.pOffsetGreen.Equals(objcls_2.pOffsetGreen))
            {
                return false;
            }
            if (!this.pOffsetBlue.Equals(objcls_2.pOffsetBlue))
            {
                return false;
            }
            return true;
        }

        public static bool operator ==(ColorOffsetVariable6951 a, ColorOffsetVariable6951 b)
        {
            // Both null gives true and only a null gives false; otherwise a.Equals(b) decides,
            // which is false when b alone is null.
            if ((Object.ReferenceEquals(a, null)))
            {
                if ((Object.ReferenceEquals(b, null)))
                {
                    return true;
                }
                return false;
            }
            return a.Equals(b);
        }

        public static bool operator !=(ColorOffsetVariable6951 a, ColorOffsetVariable6951 b)
        {
            // Defined as the negation of == so the two operators never disagree.
            return !(a == b);
        }
    }
}
