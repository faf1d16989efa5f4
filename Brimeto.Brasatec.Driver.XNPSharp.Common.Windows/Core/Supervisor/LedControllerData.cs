/*
 * Holds nine lists of LedCycleDuty entries, one for each named state or battery mode, as variable
 * 65294, and supports comparing them and writing them to a binary stream. Each list is stored in a
 * TArray field and exposed as a plain array through explicit casts in both directions, so callers
 * work with arrays while Equals and ToBinaryStream call methods on the TArray values. Equals
 * compares the nine lists in declaration order, and the == and != operators route through it once
 * nulls are handled. ToBinaryStream writes the same nine lists, in that same order, back to back.
 */
namespace Brimeto.Core.Supervisor
{
    using System;
    using System.IO;
    using Brimeto.Types;
    using Brimeto.Types.Devices;
    
    
    [Variable()]
    internal class LedControllerData : VariableType
    {
        /// <summary>
        /// Every list field is stored as a TArray, and each public property below converts it to or
        /// from a LedCycleDuty array with a cast.
        /// </summary>
        private TArray<LedCycleDuty> _StateOff;
        
        private TArray<LedCycleDuty> _StateBoot;
        
        private TArray<LedCycleDuty> _StateConfigure;
        
        private TArray<LedCycleDuty> _StatePowerSave;
        
        private TArray<LedCycleDuty> _StateRun;
        
        private TArray<LedCycleDuty> _StateService;
        
        private TArray<LedCycleDuty> _StateUpdate;
        
        private TArray<LedCycleDuty> _ModeBatteryWarning;
        
        private TArray<LedCycleDuty> _ModeBatteryCritical;
        
        /// <summary>
        /// Holds the same number that Variable_Id returns, so a caller can read the id without an
        /// instance. Change both together.
        /// </summary>
        public const System.UInt16 VariableId = 65294;
        
        /// <summary>
        /// Gives every field a fresh TArray, so Equals and ToBinaryStream can call into each field
        /// of a default instance without meeting null.
        /// </summary>
        public LedControllerData()
        {
            this._StateOff = new TArray<LedCycleDuty>();
            this._StateBoot = new TArray<LedCycleDuty>();
            this._StateConfigure = new TArray<LedCycleDuty>();
            this._StatePowerSave = new TArray<LedCycleDuty>();
            this._StateRun = new TArray<LedCycleDuty>();
            this._StateService = new TArray<LedCycleDuty>();
            this._StateUpdate = new TArray<LedCycleDuty>();
            this._ModeBatteryWarning = new TArray<LedCycleDuty>();
            this._ModeBatteryCritical = new TArray<LedCycleDuty>();
        }
        
        /// <summary>
        /// Stores the given TArray references as they are, in parameter order. A null argument
        /// leaves that field null, and Equals or ToBinaryStream then throws NullReferenceException
        /// when it reaches that field.
        /// </summary>
        public LedControllerData(TArray<LedCycleDuty> stateOff, TArray<LedCycleDuty> stateBoot, TArray<LedCycleDuty> stateConfigure, TArray<LedCycleDuty> statePowerSave, TArray<LedCycleDuty> stateRun, TArray<LedCycleDuty> stateService, TArray<LedCycleDuty> stateUpdate, TArray<LedCycleDuty> modeBatteryWarning, TArray<LedCycleDuty> modeBatteryCritical)
        {
            this._StateOff = stateOff;
            this._StateBoot = stateBoot;
            this._StateConfigure = stateConfigure;
            this._StatePowerSave = statePowerSave;
            this._StateRun = stateRun;
            this._StateService = stateService;
            this._StateUpdate = stateUpdate;
            this._ModeBatteryWarning = modeBatteryWarning;
            this._ModeBatteryCritical = modeBatteryCritical;
        }
        
        /// <summary>
        /// The getter casts the stored TArray to an array and the setter casts an array back to a
        /// TArray. The same pattern repeats for all nine list properties.
        /// </summary>
        public LedCycleDuty[] StateOff
        {
            get
            {
                return ((LedCycleDuty[])(this._StateOff));
            }
            set
            {
                this._StateOff = ((TArray<LedCycleDuty>)(value));
            }
        }
        
        public LedCycleDuty[] StateBoot
        {
            get
            {
                return ((LedCycleDuty[])(this._StateBoot));
            }
            set
            {
                this._StateBoot = ((TArray<LedCycleDuty>)(value));
            }
        }
        
        public LedCycleDuty[] StateConfigure
        {
            get
            {
                return ((LedCycleDuty[])(this._StateConfigure));
            }
            set
            {
                this._StateConfigure = ((TArray<LedCycleDuty>)(value));
            }
        }
        
        public LedCycleDuty[] StatePowerSave
        {
            get
            {
                return ((LedCycleDuty[])(this._StatePowerSave));
            }
            set
            {
                this._StatePowerSave = ((TArray<LedCycleDuty>)(value));
            }
        }
        
        public LedCycleDuty[] StateRun
        {
            get
            {
                return ((LedCycleDuty[])(this._StateRun));
            }
            set
            {
                this._StateRun = ((TArray<LedCycleDuty>)(value));
            }
        }
        
        public LedCycleDuty[] StateService
        {
            get
            {
                return ((LedCycleDuty[])(this._StateService));
            }
            set
            {
                this._StateService = ((TArray<LedCycleDuty>)(value));
            }
        }
        
        public LedCycleDuty[] StateUpdate
        {
            get
            {
                return ((LedCycleDuty[])(this._StateUpdate));
            }
            set
            {
                this._StateUpdate = ((TArray<LedCycleDuty>)(value));
            }
        }
        
        public LedCycleDuty[] ModeBatteryWarning
        {
            get
            {
                return ((LedCycleDuty[])(this._ModeBatteryWarning));
            }
            set
            {
                this._ModeBatteryWarning = ((TArray<LedCycleDuty>)(value));
            }
        }
        
        public LedCycleDuty[] ModeBatteryCritical
        {
            get
            {
                return ((LedCycleDuty[])(this._ModeBatteryCritical));
            }
            set
            {
                this._ModeBatteryCritical = ((TArray<LedCycleDuty>)(value));
            }
        }
        
        /// <summary>
        /// Returns the literal that the VariableId constant also holds.
        /// </summary>
        public override System.UInt16 Variable_Id
        {
            get
            {
                return 65294;
            }
        }
        
        /// <summary>
        /// Category and Func_InterfaceId return fixed values that are identical in every class of
        /// this document. Only the variable id differs between them.
        /// </summary>
        public override System.UInt16 Category
        {
            get
            {
                return 0x0002;
            }
        }
        
        public override System.Byte Func_InterfaceId
        {
            get
            {
                return 0xFF;
            }
        }
        
        /// <summary>
        /// A constant hash keeps the rule that equal objects hash alike, whatever Equals decides,
        /// but every instance shares the one hash value.
        /// </summary>
        public override int GetHashCode()
        {
            // Unused dummy hash code
            return 0;
        }
        
        /// <summary>
        /// Only objects of exactly this type are compared field by field. Any other non-null
        /// object, including an instance of a subclass, falls through to base.Equals.
        /// </summary>
        public override bool Equals(System.Object obj)
        {
            if ((((object)(obj)) == null))
            {
                return false;
            }
            if ((obj.GetType() == typeof(LedControllerData)))
            {
                LedControllerData a;
                a = ((LedControllerData)(obj));
                // Fields are checked in declaration order, and the first list that differs ends
                // the comparison with false. For example, if StateOff matches and StateBoot does
                // not, the remaining seven lists are never compared.
                if (!this._StateOff.Equals(a._StateOff))
                {
                    return false;
                }
                if (!this._StateBoot.Equals(a._StateBoot))
                {
                    return false;
                }
                if (!this._StateConfigure.Equals(a._StateConfigure))
                {
                    return false;
                }
                if (!this._StatePowerSave.Equals(a._StatePowerSave))
                {
                    return false;
                }
                if (!this._StateRun.Equals(a._StateRun))
                {
                    return false;
                }
                if (!this._StateService.Equals(a._StateService))
                {
                    return false;
                }
                if (!this._StateUpdate.Equals(a._StateUpdate))
                {
                    return false;
                }
                if (!this._ModeBatteryWarning.Equals(a._ModeBatteryWarning))
                {
                    return false;
                }
                if (!this._ModeBatteryCritical.Equals(a._ModeBatteryCritical))
                {
                    return false;
                }
                return true;
            }
            return base.Equals(obj);
        }
        
        /// <summary>
        /// Casting to object compares references without calling this operator again, which would
        /// otherwise recurse.
        /// </summary>
        public static bool operator ==(LedControllerData a, LedControllerData b)
        {
            // Two nulls are equal. A non-null left side defers to Equals, which returns false for
            // a null right side. A null left side with a non-null right side reaches the final
            // false.
            if ((((object)(a)) == null))
            {
                if ((((object)(b)) == null))
                {
                    return true;
                }
            }
            if ((((object)(a)) != null))
            {
                return a.Equals(b);
            }
            return false;
        }
        
        /// <summary>
        /// Defined as the exact negation of ==, so the two operators never disagree.
        /// </summary>
        public static bool operator !=(LedControllerData a, LedControllerData b)
        {
            return !(a == b);
        }
        
        /// <summary>
        /// The write order fixes the binary layout: the nine lists go out back to back from
        /// StateOff to ModeBatteryCritical, and a reader has to consume them in that order.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                this._StateOff.ToBinaryStream(writer);
                this._StateBoot.ToBinaryStream(writer);
                this._StateConfigure.ToBinaryStream(writer);
                this._StatePowerSave.ToBinaryStream(writer);
                this._StateRun.ToBinaryStream(writer);
                this._StateService.ToBinaryStream(writer);
                this._StateUpdate.ToBinaryStream(writer);
                this._ModeBatteryWarning.ToBinaryStream(writer);
                this._ModeBatteryCritical.ToBinaryStream(writer);
            }
            catch (System.Exception)
            {
                // The bare throw rethrows the caught exception with its original stack trace, so a
                // write failure reaches the caller unchanged. Bytes already written for earlier
                // lists remain in the stream.
                throw;
            }
        }

    }
}
