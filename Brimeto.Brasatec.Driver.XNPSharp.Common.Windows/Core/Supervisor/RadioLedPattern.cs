/*
 * Associates a state id and a radio link type with an array of LED cycle duties, as a device value
 * with its own type id. ToBinaryStream writes the state, the radio and then the array. Equality
 * compares all three fields in that order, and the == and != operators settle null operands by
 * reference before calling Equals.
 */
using System;
using Brimeto.Types;
using Brimeto.Types.Devices;
using System.IO;

namespace Brimeto.Core.Supervisor
{
    /// <summary>
    /// RadioLedPattern type abstraction.
    /// </summary>
    [Data]
    internal class RadioLedPattern: DeviceValueType
    {
        private StateId state;
        private LinkTypes radio;
        private TArray<LedCycleDuty> pattern;

        /// <summary>
        /// Reported through Type_Id to identify this value type.
        /// </summary>
        public const ushort TypeId = 65291;

        #region Constructors and Destructor
        /// <summary>
        /// Defaults are StateId.None, LinkTypes.Invalid and an empty array, so Equals and
        /// ToBinaryStream never meet a null array on a default instance.
        /// </summary>
        public RadioLedPattern()
        {
            this.state = StateId.None;
            this.radio = LinkTypes.Invalid;
            this.pattern = new TArray<LedCycleDuty>();
        }
        /// <summary>
        /// Stores the caller's array reference without a null check.
        /// </summary>
        public RadioLedPattern(StateId state, LinkTypes radio, TArray<LedCycleDuty> pattern)
        {
            this.state = state;
            this.radio = radio;
            this.pattern = pattern;
        }
        #endregion
        #region Public Properties
        public StateId State
        {
            get { return this.state; }
            set { this.state = value; }
        }
        public LinkTypes Radio
        {
            get { return this.radio; }
            set { this.radio = value; }
        }
        /// <summary>
        /// Converts between TArray&lt;LedCycleDuty&gt; and a plain LedCycleDuty array, through
        /// conversions that TArray must define.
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
                return RadioLedPattern.TypeId;
            }
        }
        #endregion

        #region Standard Object Overrides

        /// <summary>
        /// A constant hash stays consistent with Equals for any field values.
        /// </summary>
        public override int GetHashCode()
        {
            return 0;
        }
        public override bool Equals(Object obj)
        {
            if (obj == null) return false;
            // Any other exact type goes to the base class comparison.
            if (obj.GetType() != typeof(RadioLedPattern)) return base.Equals(obj);

            RadioLedPattern a = (RadioLedPattern)obj;
            if (!state.Equals(a.state)) return false;
            if (!radio.Equals(a.radio)) return false;
            // How the arrays compare is left to TArray's Equals.
            if (!pattern.Equals(a.pattern)) return false;
            return true;
        }
        /// <summary>
        /// Two nulls are equal, a null against an instance is not, and otherwise Equals decides.
        /// </summary>
        public static bool operator ==(RadioLedPattern a, RadioLedPattern b)
        {
            if ((object)a != null)
            {
                if ((object)b == null) return false;
                return a.Equals(b);
            }
            else return ((object)b == null);
        }
        public static bool operator !=(RadioLedPattern a, RadioLedPattern b)
        {
            return !(a == b);
        }

        #endregion

        #region Memento Storage Members

        /// <summary>
        /// State, radio and pattern set the stream layout, so any reader has to consume them in
        /// that sequence; the catch rethrows unchanged.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                CalrivoSerializeRoot.WriteEnum<StateId>(state, writer);
                CalrivoSerializeRoot.WriteEnum<LinkTypes>(radio, writer);
                pattern.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                throw;
            }
        }

        #endregion
    }
}
