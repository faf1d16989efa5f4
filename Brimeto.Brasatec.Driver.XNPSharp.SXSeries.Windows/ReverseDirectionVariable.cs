/*
 * Wraps a single TBool flag as device variable 0x0501 in category 0x0001 on interface 0x05,
 * writing it to and parsing it from a binary stream. Equality compares only the flag, and the ==
 * and != operators defer to Equals once null operands are handled. Parsing records its outcome in
 * the base class's Parsed status.
 */
using System;
using System.IO;
using Brimeto.Types;
using DeviceMessages;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    [Variable]
    class ReverseDirectionVariable : VariableType
    {
        #region Constructors

        /// <summary>
        /// The flag starts as a default-constructed TBool.
        /// </summary>
        public ReverseDirectionVariable()
        {
            this.reverseDirection = new TBool();
        }

        public ReverseDirectionVariable(TBool reverseDirection)
        {
            this.reverseDirection = reverseDirection;
        }

        #endregion

        #region Properties

        public TBool ReverseDirection
        {
            get
            {
                return this.reverseDirection;
            }
            set
            {
                this.reverseDirection = value;
            }
        }

        /// <summary>
        /// This matches VariableIdValue below; the position variable on the same interface uses
        /// 0x0502.
        /// </summary>
        public override ushort Variable_Id
        {
            get
            {
                return 0x0501;
            }
        }

        public override ushort Category
        {
            get
            {
                return 0x0001;
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return 0x05;
            }
        }

        #endregion

        #region Methods

        /// <summary>
        /// Returns a constant, so equal instances always share a hash code whatever the flag holds.
        /// </summary>
        public override int GetHashCode()
        {
            return 0;
        }

        public override bool Equals(Object obj)
        {
            if (obj == null)
            {
                return false;
            }

            // Only an exact ReverseDirectionVariable is compared field by field; any other type
            // falls back to the base class's Equals.
            if (obj.GetType() != typeof(ReverseDirectionVariable))
            {
                return base.Equals(obj);
            }

            ReverseDirectionVariable variable = (ReverseDirectionVariable)obj;
            if (!this.reverseDirection.Equals(variable.reverseDirection))
            {
                return false;
            }

            return true;
        }

        /// <summary>
        /// Casting to object keeps the null checks from calling this operator again.
        /// </summary>
        public static bool operator ==(ReverseDirectionVariable a, ReverseDirectionVariable b)
        {
            // If both are null, return true.
            if (((object)a == null) && ((object)b == null))
            {
                return true;
            }

            // If one is null, but not both, return false.
            if (((object)a == null) || ((object)b == null))
            {
                return false;
            }

            return a.Equals(b);
        }

        public static bool operator !=(ReverseDirectionVariable a, ReverseDirectionVariable b)
        {
            return !(a == b);
        }

        #endregion

        #region CalrivoSerializable Overrides

        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                this.reverseDirection.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// The count argument is not used; exactly one TBool is unpacked, mirroring what
        /// ToBinaryStream writes. On any exception Parsed is set to Failed and the exception is
        /// rethrown, so callers see both the status and the error.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                Globals.UnPack<TBool>(reader, out this.reverseDirection);
                base.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                base.Parsed = ParsedStatus.Failed;
                throw;
            }
        }

        #endregion

        #region Fields

        private TBool reverseDirection;
        public const UInt16 VariableIdValue = 0x0501;

        #endregion
    }
}
