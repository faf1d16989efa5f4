/*
 * Holds a red, green and blue offset as TS32 values under a fixed id, category and interface id,
 * and can fill those offsets from a binary stream. ParseBinaryStream unpacks red, green and blue
 * in that order and records the outcome in Parsed, so a caller can see whether the read finished.
 * Equality compares the three offsets, and == and != settle null cases before deferring to Equals.
 */
using System;
using System.IO;
using Brimeto.Types.Devices;
using Brimeto.Types;

namespace DeviceMessages
{
    [Obsolete()]
    [Variable()]
    internal class ColorOffsetVariable6952 : VariableType
    {
        /// <summary>
        /// Every constructor sets these, and ParseBinaryStream overwrites them in place.
        /// </summary>
        private TS32 pOffsetRed;
        private TS32 pOffsetGreen;
        private TS32 pOffsetBlue;
        /// <summary>
        /// Same number that Variable_Id returns, usable without an instance.
        /// </summary>
        public const UInt16 Code = 6952;

        public ColorOffsetVariable6952()
        {
            this.pOffsetRed = new TS32(0);
            this.pOffsetGreen = new TS32(0);
            this.pOffsetBlue = new TS32(0);
        }

        /// <summary>
        /// Stores the arguments as given, with no range check.
        /// </summary>
        public ColorOffsetVariable6952(TS32 offsetRed, TS32 offsetGreen, TS32 offsetBlue)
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
                return 6952;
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
        /// A constant hash is consistent with Equals for any offsets, since equal objects always
        /// share it.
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
            // Other runtime types, subclasses included, are compared by the base class instead.
            if (obj.GetType() != typeof(ColorOffsetVariable6952))
            {
                return base.Equals(obj);
            }
            ColorOffsetVariable6952 objcls_2 = ((ColorOffsetVariable6952)(obj));
            // Red, then green, then blue; the first mismatch returns false.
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

        public static bool operator ==(ColorOffsetVariable6952 a, ColorOffsetVariable6952 b)
        {
            // Both null gives true, only a null gives false; otherwise Equals decides, returning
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

        public static bool operator !=(ColorOffsetVariable6952 a, ColorOffsetVariable6952 b)
        {
            return !(a == b);
        }

        /// <summary>
        /// The count argument is not consulted; the three UnPack calls alone decide how much is
        /// read.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // Each out argument writes straight into its field, so when a later call throws,
                // offsets unpacked before it keep their new values.
                Globals.UnPack(reader, out pOffsetRed);
                Globals.UnPack(reader, out pOffsetGreen);
                Globals.UnPack(reader, out pOffsetBlue);
                // Reached only after all three reads succeed.
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // Records the failure and rethrows the same exception, so the caller still sees
                // it.
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
