/*
 * Represents a supervisor variable carrying two arrays, one of radio LED patterns and one of
 * cycle-duty steps, and writes them to a binary stream. The fixed overrides give its identifier,
 * category and device interface. ToBinaryStream emits the pattern array first and the duty array
 * second. Equality requires both arrays to match, checked in that order, and the hash is a
 * constant so it cannot conflict with that comparison.
 */
using System;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace Brimeto.Core.Supervisor
{
    [Variable]
    class LedControllerDataRadio : VariableType
    {
        public const UInt16 VariableId = 0xFF14;  // 65300

        /// <summary>
        /// Both arrays are held as TArray so they serialize and compare directly. The public
        /// properties expose them as plain arrays through explicit conversions.
        /// </summary>
        private TArray<RadioLedPattern> _radioLedPatterns;
        private TArray<LedCycleDuty> _switchingRadioPattern;

        /// <summary>
        /// Starts with two empty arrays rather than nulls, so ToBinaryStream and Equals work on a
        /// default instance.
        /// </summary>
        public LedControllerDataRadio()
        {
            this._radioLedPatterns = new TArray<RadioLedPattern>();
            this._switchingRadioPattern = new TArray<LedCycleDuty>();
        }

        /// <summary>
        /// Keeps the given TArray references. Passing null leaves a field that makes Equals or
        /// ToBinaryStream throw NullReferenceException.
        /// </summary>
        public LedControllerDataRadio(TArray <RadioLedPattern> radioLedPatterns, 
                                         TArray <LedCycleDuty> switchingRadioPattern)
        {
            this._radioLedPatterns = radioLedPatterns;
            this._switchingRadioPattern = switchingRadioPattern;
        }

        public RadioLedPattern [] RadioLedPatterns
        {
            get
            {
                return (RadioLedPattern[])_radioLedPatterns;
            }
            set
            {
                // Replaces the whole stored array rather than updating elements.
                _radioLedPatterns = (TArray<RadioLedPattern>)value;
            }
        }

        public LedCycleDuty [] SwitchingRadioPattern
        {
            get
            {
                return (LedCycleDuty[])_switchingRadioPattern;
            }
            set
            {
                _switchingRadioPattern = (TArray<LedCycleDuty>)value;
            }
        }

        public override UInt16 Variable_Id
        {
            get
            {
                return VariableId;
            }
        }

        public override UInt16 Category
        {
            get
            {
                return 2;
            }
        }

        public override Byte Func_InterfaceId
        {
            get
            {
                return (Byte)DeviceTypes.Supervisor;
            }
        }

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

            if (obj.GetType() != typeof(LedControllerDataRadio))
            {
                return base.Equals(obj);
            }

            var other = (LedControllerDataRadio)obj;

            // Returns false at the first mismatching array, so the duty arrays are compared only
            // when the pattern arrays are equal.
            if (!this._radioLedPatterns.Equals(other._radioLedPatterns))
            {
                return false;
            }

            if (!this._switchingRadioPattern.Equals(other._switchingRadioPattern))
            {
                return false;
            }

            return true;
        }

        public static bool operator == (LedControllerDataRadio a, LedControllerDataRadio b)
        {
            // If both are null, return true.
            if (((object)a == null) && ((object)b == null))
            {
                return true;
            }

            // If only the left one is null, return false.
            if ((object)a == null)
            {
                return false;
            }

            return a.Equals(b);
        }

        public static bool operator != (LedControllerDataRadio a, LedControllerDataRadio b)
        {
            return !(a == b);
        }

        /// <summary>
        /// Writes in field order and adds no length or count prefix of its own. Any framing comes
        /// from TArray's own ToBinaryStream.
        /// </summary>
        public override void ToBinaryStream (System.IO.BinaryWriter writer)
        {
            try
            {
                _radioLedPatterns.ToBinaryStream(writer);
                _switchingRadioPattern.ToBinaryStream(writer);
            }
            catch(Exception)
            {
                throw;
            }
        }
    }
}
