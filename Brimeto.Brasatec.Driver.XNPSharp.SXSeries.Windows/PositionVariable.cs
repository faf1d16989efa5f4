/*
 * Holds an X/Y pair of TD32 values as device variable 0x0502 in category 0x0001 on interface 0x05,
 * and writes it to a binary stream as X followed by Y. Equality compares both coordinates. The ==
 * and != operators handle null operands first and then defer to Equals.
 */
using System;
using System.IO;
using Brimeto.Types;
using DeviceMessages;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    [Variable]
    class PositionVariable : VariableType
    {
        #region Constructors

        /// <summary>
        /// With no arguments, the variable starts at the coordinates (375, 239).
        /// </summary>
        public PositionVariable()
        {
            this.x = new TD32(375.0F);
            this.y = new TD32(239.0F);
        }

        public PositionVariable(TD32 x, TD32 y)
        {
            this.x = x;
            this.y = y;
        }

        #endregion

        #region Properties

        public TD32 PositionX
        {
            get { return x; }
            set { this.x = value; }
        }

        public TD32 PositionY
        {
            get { return y; }
            set { this.y = value; }
        }

        /// <summary>
        /// This returns the same value as the VariableIdValue constant below, so the two must be
        /// changed together.
        /// </summary>
        public override ushort Variable_Id
        {
            get
            {
                return 0x0502;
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
        /// Every instance hashes to 0, so two instances that compare equal always produce the same
        /// hash, whatever their coordinates.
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
            // The type check is exact, so an object of any other type, including a subclass, is
            // judged by the base class's Equals instead of by coordinates.
            if (obj.GetType() != typeof(PositionVariable))
            {
                return base.Equals(obj);
            }
            PositionVariable variable = (PositionVariable)obj;
            if (!this.x.Equals(variable.x))
            {
                return false;
            }

            if (!this.y.Equals(variable.y))
            {
                return false;
            }

            return true;
        }

        /// <summary>
        /// Casting to object makes the null tests compare references rather than call this operator
        /// again recursively.
        /// </summary>
        public static bool operator ==(PositionVariable a, PositionVariable b)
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

        public static bool operator !=(PositionVariable a, PositionVariable b)
        {
            return !(a == b);
        }

        #endregion

        #region CalrivoSerializable Overrides

        /// <summary>
        /// X is written before Y, so any reader of this payload must take the two TD32 values in
        /// that order. The catch rethrows with throw; so the original stack trace is kept.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                this.x.ToBinaryStream(writer);
                this.y.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                throw;
            }
        }

        #endregion

        #region Fields

        private TD32 x;
        private TD32 y;
        public const UInt16 VariableIdValue = 0x0502;

        #endregion
    }
}
