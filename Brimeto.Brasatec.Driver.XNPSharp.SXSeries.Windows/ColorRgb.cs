/*
 * Holds a red, green and blue component, each a LensDistortion2, as a device variable with id
 * 6982, category 1 and interface id 27. Instances compare by value: Equals matches the three
 * components of another ColorRgb, and the == and != operators settle null operands first and then
 * defer to Equals.
 */
namespace DeviceMessages
{
    using System;
    using Brimeto.Types;
    using Brimeto.Types.Devices;

    [Variable]
    internal class ColorRgb : VariableType
    {
        private LensDistortion2 red;
        private LensDistortion2 green;
        private LensDistortion2 blue;
        /// <summary>
        /// Returned by Variable_Id; the other color classes here take the next ids, 6983 and 6984.
        /// </summary>
        public const ushort ColorId = 6982;

        /// <summary>
        /// Gives every component a fresh default LensDistortion2, so Equals can dereference all
        /// three without a null check.
        /// </summary>
        public ColorRgb()
        {
            this.red = new LensDistortion2();
            this.blue = new LensDistortion2();
            this.green = new LensDistortion2();
        }

        /// <summary>
        /// Stores the given components as they are; each must be non-null before Equals runs,
        /// because Equals calls Equals on all three.
        /// </summary>
        public ColorRgb(LensDistortion2 red, LensDistortion2 green, LensDistortion2 blue)
        {
            this.red = red;
            this.green = green;
            this.blue = blue;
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
                return ColorId;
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
        /// The same value for every instance, so any two instances that Equals treats as equal also
        /// hash equal, whatever their components.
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
            // This needs an exact type match, so a subclass instance, or a ColorRgbAlt with the
            // same components, skips the component check and gets base.Equals.
            if (obj.GetType() == typeof(ColorRgb))
            {
                ColorRgb other = (ColorRgb) obj;
                return (this.red.Equals(other.red) && (this.green.Equals(other.green) && this.blue.Equals(other.blue)));
            }
            return base.Equals(obj);
        }

        /// <summary>
        /// For example, (null, null) gives true and (null, x) gives false, while (x, null) reaches
        /// Equals(null), which returns false.
        /// </summary>
        public static bool operator ==(ColorRgb a, ColorRgb b)
        {
            if ((((object) a) == null) && (((object) b) == null))
            {
                return true;
            }
            return (((object) a) != null) && a.Equals(b);
        }

        public static bool operator !=(ColorRgb a, ColorRgb b)
        {
            return !(a == b);
        }
    }
}
