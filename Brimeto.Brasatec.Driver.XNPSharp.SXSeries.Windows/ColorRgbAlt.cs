/*
 * Carries red, green and blue LensDistortion2 components as a device variable with id 6983, in the
 * same category 1 and interface 27 as ColorRgb. Equality is by value, checking the components in
 * the order red, green, blue, and the == and != operators delegate to Equals once null operands
 * are handled.
 */
namespace DeviceMessages
{
    using System;
    using Brimeto.Types;
    using Brimeto.Types.Devices;

    [Variable]
    internal class ColorRgbAlt : VariableType
    {
        private LensDistortion2 red;
        private LensDistortion2 green;
        private LensDistortion2 blue;
        /// <summary>
        /// Returned by Variable_Id; it sits between ColorRgb's 6982 and ColorRgbOther's 6984.
        /// </summary>
        public const ushort ColorAltId = 6983;

        /// <summary>
        /// Starts each component as a new default LensDistortion2 so that no field is null when
        /// Equals dereferences it.
        /// </summary>
        public ColorRgbAlt()
        {
            this.red = new LensDistortion2();
            this.blue = new LensDistortion2();
            this.green = new LensDistortion2();
        }

        /// <summary>
        /// The assignment order does not matter, since each argument goes to its own field; the
        /// caller must pass non-null values if Equals will be used.
        /// </summary>
        public ColorRgbAlt(LensDistortion2 red, LensDistortion2 green, LensDistortion2 blue)
        {
            this.red = red;
            this.blue = blue;
            this.green = green;
        }

        public LensDistortion2 Red
        {
            get
            {
                return this.red;
            }
            set
            {
                this.red = value;
            }
        }

        public LensDistortion2 Green
        {
            get
            {
                return this.green;
            }
            set
            {
                this.green = value;
            }
        }

        public LensDistortion2 Blue
        {
            get
            {
                return this.blue;
            }
            set
            {
                this.blue = value;
            }
        }

        public override ushort Variable_Id
        {
            get
            {
                return ColorAltId;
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
        /// A constant hash keeps hashing consistent with the value-based Equals, since equal
        /// instances always get the same code.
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
            // Only an object whose runtime type is exactly ColorRgbAlt is compared component by
            // component; any other type falls through to base.Equals.
            if (obj.GetType() == typeof(ColorRgbAlt))
            {
                ColorRgbAlt other = (ColorRgbAlt) obj;
                return (this.red.Equals(other.red) && (this.green.Equals(other.green) && this.blue.Equals(other.blue)));
            }
            return base.Equals(obj);
        }

        /// <summary>
        /// Both null gives true; a null left operand with a non-null right gives false; a non-null
        /// left operand calls Equals, which returns false for a null right operand.
        /// </summary>
        public static bool operator ==(ColorRgbAlt a, ColorRgbAlt b)
        {
            if ((((object) a) == null) && (((object) b) == null))
            {
                return true;
            }
            return (((object) a) != null) && a.Equals(b);
        }

        public static bool operator !=(ColorRgbAlt a, ColorRgbAlt b)
        {
            return !(a == b);
        }
    }
}
