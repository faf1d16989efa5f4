/*
 * Holds three LensDistortion2 components as a device variable with id 6984, category 1 and
 * interface id 27, compared by value like the other color classes. It also writes itself to a
 * BinaryWriter by serializing each component in turn, so the byte layout is red's bytes, then
 * green's, then blue's.
 */
namespace DeviceMessages
{
    using System;
    using System.IO;
    using Brimeto.Types;
    using Brimeto.Types.Devices;

    [Variable]
    internal class ColorRgbOther : VariableType
    {
        private LensDistortion2 red;
        private LensDistortion2 green;
        private LensDistortion2 blue;
        /// <summary>
        /// Returned by Variable_Id and tells this variable apart from ColorRgb (6982) and
        /// ColorRgbAlt (6983).
        /// </summary>
        public const ushort ColorOtherId = 6984;

        /// <summary>
        /// Default components keep every field non-null, which both Equals and ToBinaryStream
        /// depend on, since each calls methods on all three.
        /// </summary>
        public ColorRgbOther()
        {
            this.red = new LensDistortion2();
            this.blue = new LensDistortion2();
            this.green = new LensDistortion2();
        }

        /// <summary>
        /// The components are stored without copying or checking; a null argument makes a later
        /// Equals or ToBinaryStream throw when it reaches that field.
        /// </summary>
        public ColorRgbOther(LensDistortion2 red, LensDistortion2 green, LensDistortion2 blue)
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
                return ColorOtherId;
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
        /// Every instance returns 0, so instances that are equal under Equals always share a hash
        /// code.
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
            // The comparison runs in the order red, green, blue and stops at the first mismatch; a
            // different runtime type goes to base.Equals instead.
            if (obj.GetType() == typeof(ColorRgbOther))
            {
                ColorRgbOther other = (ColorRgbOther) obj;
                return (this.red.Equals(other.red) && (this.green.Equals(other.green) && this.blue.Equals(other.blue)));
            }
            return base.Equals(obj);
        }

        /// <summary>
        /// Casting to object forces reference null checks rather than calling this operator again;
        /// (null, null) is true and (x, null) ends in Equals(null), which is false.
        /// </summary>
        public static bool operator ==(ColorRgbOther a, ColorRgbOther b)
        {
            if ((((object) a) == null) && (((object) b) == null))
            {
                return true;
            }
            return (((object) a) != null) && a.Equals(b);
        }

        public static bool operator !=(ColorRgbOther a, ColorRgbOther b)
        {
            return !(a == b);
        }

        /// <summary>
        /// The fixed order red, green, blue defines the stream layout, so any reader must take the
        /// components back in that order; swapping two of these lines would swap the channels in
        /// the output.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                this.red.ToBinaryStream(writer);
                this.green.ToBinaryStream(writer);
                this.blue.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                // Rethrows the exception unchanged with its original stack trace; components
                // written before the failure stay written to the writer.
                throw;
            }
        }
    }
}
