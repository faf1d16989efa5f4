/*
 * Pairs a TD64 position at the static measuring level with a TSyncTime value at the dynamic level,
 * sent as the variable PositionVariableId. ToBinaryStream writes the TD64 first and the TSyncTime
 * second, and ParseBinaryStream reads them with Globals.UnPack in that same order, setting the
 * inherited Parsed status. Equals needs both fields to match, and the == operator handles null and
 * shared references before deferring to it.
 */
using System;
using Brimeto.Types.Devices;
using Brimeto.Types;
using Brimeto.Core.CommonTypes;
using System.IO;

namespace DeviceMessages
{
    [VariableAttribute]
    class PositionVariable2 : VariableType
    {
        private TD64 staticMeasurePosition;  //!< Point position at static measuring level
        private TSyncTime dynamicMeasurePosition;  //!< Point position at dynamic measuring level

        public const ushort PositionVariableId = 0x0e03;

        public PositionVariable2()
        {
            // Both fields are set up front, a TD64 of 0.0 and a default TSyncTime, so a fresh
            // instance can be compared or written.
            staticMeasurePosition = new TD64(0.0);
            dynamicMeasurePosition = new TSyncTime();
        }

        public PositionVariable2(TD64 staticMeasurePosition, TSyncTime dynamicMeasurePosition)
        {
            this.staticMeasurePosition = staticMeasurePosition;
            this.dynamicMeasurePosition = dynamicMeasurePosition;
        }

        public override int GetHashCode()
        {
            // A constant hash of 0 keeps equal instances hashing alike for any pair of field
            // values.
            return 0;
        }

        public override bool Equals(object obj)
        {
            if (obj == null)
                return false;

            // Only an exact PositionVariable2 is compared field by field; other types go to the
            // base Equals.
            if (obj.GetType() != typeof(PositionVariable2))
                return base.Equals(obj);

            PositionVariable2 lhs = (PositionVariable2)obj;

            // The static position is checked first, and a difference there returns false without
            // reading the dynamic value.
            if (!(this.staticMeasurePosition.Equals(lhs.staticMeasurePosition)))
                return false;

            if (!(this.dynamicMeasurePosition.Equals(lhs.dynamicMeasurePosition)))
                return false;

            return true;
        }

        public static bool operator ==(PositionVariable2 a, PositionVariable2 b)
        {
            // If both are null, or both are same instance, return true.
            if (System.Object.ReferenceEquals(a, b))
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

        public static bool operator !=(PositionVariable2 a, PositionVariable2 b)
        {
            return !(a == b);
        }

        /// <summary>
        /// Write order is TD64 then TSyncTime; ParseBinaryStream reads in the same order, and
        /// changing one side alone would misalign the payload.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // convert your TD64 class to bits
                staticMeasurePosition.ToBinaryStream(writer);

                // convert your TSyncTime class to bits
                dynamicMeasurePosition.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                throw;
            } // end of try catch block
        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // convert your bits to TD64 class
                Globals.UnPack<TD64>(reader, out staticMeasurePosition);

                // convert bits to TSyncTime class
                Globals.UnPack<TSyncTime>(reader, out dynamicMeasurePosition);

                // Complete is set only after both reads have returned.
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // Failed is recorded before the exception goes on to the caller.
                Parsed = ParsedStatus.Failed;
                throw;
            } // end of try catch block
        }

        public override ushort Variable_Id
        {
            get { return PositionVariableId; }
        }

        public override ushort Category
        {
            // Category 1 and interface 14 are fixed for this variable, whatever values it holds.
            get { return 1; }
        }

        public override byte Func_InterfaceId
        {
            get { return 14; }
        }

        public TD64 StaticPosition
        {
            get { return staticMeasurePosition; }
            set { staticMeasurePosition = value; }
        }

        /// <summary>
        /// Setting the dynamic value leaves the static position untouched; each property replaces
        /// only its own field.
        /// </summary>
        public TSyncTime DynamicPosition
        {
            get { return dynamicMeasurePosition; }
            set { dynamicMeasurePosition = value; }
        }
    }
}
