/*
 * Holds a device value that pairs an LED pattern type with an array of LED cycle duties, and
 * converts it to and from a binary stream. ToBinaryStream writes the enum first and the array
 * second, and ParseBinaryStream reads them back in that same order, so the two methods must change
 * together. Equality compares the type and then the array, and the == and != operators settle null
 * operands before calling Equals.
 */
using System;
using Brimeto.Types;
using Brimeto.Types.Devices;
using System.IO;

namespace Brimeto.Core.Supervisor
{
    /// <summary>
    /// LedPatternPair type abstraction.
    /// </summary>
    [Data]
    internal class LedPatternPair: DeviceValueType
    {
        private LedPatternType patternType;
        private TArray<LedCycleDuty> pattern;

        /// <summary>
        /// Reported through Type_Id; each value type in this namespace returns its own constant
        /// here.
        /// </summary>
        public const ushort TypeId = 65292;

        #region Constructors and Destructor
        /// <summary>
        /// Starts as LedPatternType.None with an empty array, so Equals and ToBinaryStream have a
        /// non-null array to call on.
        /// </summary>
        public LedPatternPair()
        {
            this.patternType = LedPatternType.None;
            this.pattern = new TArray<LedCycleDuty>();
        }
        /// <summary>
        /// Keeps the caller's array reference as given, without a null check.
        /// </summary>
        public LedPatternPair(LedPatternType type, TArray<LedCycleDuty> pattern)
        {
            this.patternType = type;
            this.pattern = pattern;
        }
        #endregion
        #region Public Properties
        public LedPatternType Type
        {
            get { return patternType; }
            set { this.patternType = value; }
        }
        /// <summary>
        /// The getter and setter convert between TArray&lt;LedCycleDuty&gt; and a plain
        /// LedCycleDuty array, through conversions that TArray must define.
        /// </summary>
        public LedCycleDuty[] Pattern
        {
            get { return this.pattern; }
            set { this.pattern = value; }
        }
        public override ushort Type_Id
        {
            get
            {
                return LedPatternPair.TypeId;
            }
        }
        #endregion

        #region Standard Object Overrides

        /// <summary>
        /// Every instance hashes to 0, which stays consistent with Equals whatever the field
        /// values.
        /// </summary>
        public override int GetHashCode()
        {
            return 0;
        }
        public override bool Equals(Object obj)
        {
            if (obj == null) return false;
            // An object of any other exact type, a subclass included, goes to the base class
            // comparison instead of being rejected outright.
            if (obj.GetType() != typeof(LedPatternPair)) return base.Equals(obj);

            LedPatternPair a = (LedPatternPair)obj;
            if (!this.patternType.Equals(a.patternType)) return false;
            // How the arrays compare is left to TArray's own Equals.
            if (!this.pattern.Equals(a.pattern)) return false;
            return true;
        }
        /// <summary>
        /// Casting to object makes the null tests plain reference checks, so they do not call back
        /// into this operator.
        /// </summary>
        public static bool operator ==(LedPatternPair a, LedPatternPair b)
        {
            if ((object)a != null)
            {
                if ((object)b == null) return false;
                return a.Equals(b);
            }
            else return ((object)b == null);
        }
        public static bool operator !=(LedPatternPair a, LedPatternPair b)
        {
            return !(a == b);
        }

        #endregion

        #region Memento Storage Members

        /// <summary>
        /// Writes the pattern type through the shared enum writer, then lets the array write
        /// itself; the catch rethrows the original exception unchanged.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                CalrivoSerializeRoot.WriteEnum<LedPatternType>(patternType, writer);
                pattern.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// Reads the fields in the order ToBinaryStream writes them and replaces both.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                patternType = (LedPatternType)CalrivoSerializeRoot.ReadEnum<LedPatternType>(reader);
                Globals.UnPack<TArray<LedCycleDuty>>(reader, out pattern);
                // Reached only after both reads succeed.
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // Parsed becomes Failed and the exception still propagates; patternType may
                // already hold the newly read value if the array read is what failed.
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }

        #endregion
    }
}
