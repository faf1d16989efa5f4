/*
 * Holds a red, green and blue offset as TS32 values under a fixed id, category and interface id,
 * and both writes them to and reads them from binary streams. ToBinaryStream emits red, green and
 * blue in the same order that ParseBinaryStream unpacks them, and only parsing records its outcome
 * in Parsed. Equality compares the three offsets in that order, and == and != settle nulls before
 * deferring to Equals.
 */
using System;
using System.IO;
using Brimeto.Types.Devices;
using Brimeto.Types;

namespace DeviceMessages
{
    [Obsolete()]
    [Variable()]
    internal class ColorOffsetVariable6954 : VariableType
    {
        /// <summary>
        /// Set by every constructor, written out by ToBinaryStream and overwritten in place by
        /// ParseBinaryStream.
        /// </summary>
        private TS32 pOffsetRed;
        private TS32 pOffsetGreen;
        private TS32 pOffsetBlue;
        /// <summary>
        /// Same number that Variable_Id returns.
        /// </summary>
        public const UInt16 Code = 6954;

        public ColorOffsetVariable6954()
        {
            this.pOffsetRed = new TS32(0);
            this.pOffsetGreen = new TS32(0);
            this.pOffsetBlue = new TS32(0);
        }

        /// <summary>
        /// Stores the arguments as given, with no range check.
        /// </summary>
        public ColorOffsetVariable6954(TS32 offsetRed, TS32 offsetGreen, TS32 offsetBlue)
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
                return 6954;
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
        /// A constant hash stays consistent with Equals whatever the offsets are.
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
            // Other runtime types, subclasses included, go to the base comparison.
            if (obj.GetType() != typeof(ColorOffsetVariable6954))
            {
                return base.Equals(obj);
            }
            ColorOffsetVariable6954 objcls_2 = ((ColorOffsetVariable6954)(obj));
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

        public static bool operator ==(ColorOffsetVariable6954 a, ColorOffsetVariable6954 b)
        {
            // Two nulls are equal and one null is not; otherwise Equals decides, returning false
            // for a null b.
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

        public static bool operator !=(ColorOffsetVariable6954 a, ColorOffsetVariable6954 b)
        {
            return !(a == b);
        }

        /// <summary>
        /// Each offset serialises itself onto the shared writer, red then green then blue, which is
        /// the order ParseBinaryStream reads back.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                this.pOffsetRed.ToBinaryStream(writer);
                this.pOffsetGreen.ToBinaryStream(writer);
                this.pOffsetBlue.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                // Rethrows unchanged; writing never touches Parsed, so a failed write leaves that
                // status as it was.
                throw;
            }
        }

        /// <summary>
        /// The count argument is not consulted; the three UnPack calls alone decide how much is
        /// read.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // Out arguments write directly into the fields, so when a later call throws,
                // offsets read before it keep their new values.
                Globals.UnPack(reader, out pOffsetRed);
                Globals.UnPack(reader, out pOffsetGreen);
                Globals.UnPack(reader, out pOffsetBlue);
                // Reached only when all three reads succeed.
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // Records the failure, then rethrows the same exception to the caller.
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}
