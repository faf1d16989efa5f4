/*
 * Holds a red, green and blue offset as TS32 values and identifies itself to the VariableType
 * machinery through a fixed id, category and interface id. Offsets start at zero or take three
 * supplied values, and the properties replace each one freely. Equals compares the offsets in
 * order, and == and != handle nulls before deferring to it.
 */
using System;
using Brimeto.Types.Devices;
using Brimeto.Types;

namespace DeviceMessages
{
    [Obsolete()]
    [Variable()]
    internal class ColorOffsetVariable6953 : VariableType
    {
        /// <summary>
        /// Both constructors assign all three fields before anything reads them.
        /// </summary>
        private TS32 pOffsetRed;
        private TS32 pOffsetGreen;
        private TS32 pOffsetBlue;
        /// <summary>
        /// Matches the value Variable_Id returns, so it can be used without an instance.
        /// </summary>
        public const UInt16 Code = 6953;

        public ColorOffsetVariable6953()
        {
            this.pOffsetRed = new TS32(0);
            this.pOffsetGreen = new TS32(0);
            this.pOffsetBlue = new TS32(0);
        }

        /// <summary>
        /// Keeps the arguments as given, with no range check.
        /// </summary>
        public ColorOffsetVariable6953(TS32 offsetRed, TS32 offsetGreen, TS32 offsetBlue)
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
                return 6953;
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
        /// Returning a constant keeps the hash consistent with Equals for any offsets.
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
            // Runtime types other than this exact class, subclasses included, use the base
            // comparison.
            if (obj.GetType() != typeof(ColorOffsetVariable6953))
            {
                return base.Equals(obj);
            }
            ColorOffsetVariable6953 objcls_2 = ((ColorOffsetVariable6953)(obj));
            // Checked red, green, blue in turn; the first difference returns false.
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

        public static bool operator ==(ColorOffsetVariable6953 a, ColorOffsetVariable6953 b)
        {
            // Two nulls are equal and one null is not; otherwise a.Equals(b) decides, returning
            // false for a null b.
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

        public static bool operator !=(ColorOffsetVariable6953 a, ColorOffsetVariable6953 b)
        {
            // Negates == so the two operators always agree.
            return !(a == b);
        }
    }
}
