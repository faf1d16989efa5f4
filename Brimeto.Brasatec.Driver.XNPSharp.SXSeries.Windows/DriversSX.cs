/*
 * Defines five device variable types (stepper profile, gain multiplier, mode setting, curve fit
 * and observation list) on the VariableType base. Each one reports a fixed variable id, a category
 * and an interface id, and compares field by field. ToBinaryStream writes the fields in a fixed
 * order, using WriteEnum for enums or each value's own ToBinaryStream. The parse overrides read
 * them back in that same order with ReadEnum or Globals.UnPack and then record the outcome in
 * Parsed. The types share no state; each instance owns only its own fields.
 */
using System;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

 

namespace DeviceMessages
{
    //==============================Start Variable Data Types 
    [VariableAttribute()]
    internal class StepperProfile : VariableType
    {
        /// <summary>
        /// Variable ids run 5640 to 5644 across the five types in this namespace; this one is
        /// reported through Variable_Id.
        /// </summary>
        public const ushort StepperProfileId = 5640;
        /// <summary>
        /// The initializer and the default constructor both set FullFieldOfView, so the default
        /// holds whichever constructor path runs.
        /// </summary>
        private AutoFocusRegionsMode restingCurrent = AutoFocusRegionsMode.FullFieldOfView;
        private TU8 settleTime;
        private TU8 stepPause;
        private TU8 slowSteps;
        private TU8 overShoot;

        /// <summary>
        /// Defaults: resting current FullFieldOfView, settle time, step pause and slow steps 0, and
        /// overshoot 15.
        /// </summary>
        public StepperProfile()
        {
          
                this.restingCurrent = AutoFocusRegionsMode.FullFieldOfView;
            this.settleTime = new TU8((byte)0);
            this.stepPause = new TU8((byte)0);
            this.slowSteps = new TU8((byte)0);
            this.overShoot = new TU8((byte)15);
           
        }

        /// <summary>
        /// Stores the given values as they are, with no range or null checks.
        /// </summary>
        public StepperProfile(AutoFocusRegionsMode restingCurrent, TU8 settleTime, TU8 stepPause, TU8 slowSteps, TU8 overShoot)
        {
            
            this.restingCurrent = restingCurrent;
            this.settleTime = settleTime;
            this.stepPause = stepPause;
            this.slowSteps = slowSteps;
            this.overShoot = overShoot;
            
        }

        public AutoFocusRegionsMode RestingCurrent
        {
          
                get { return this.restingCurrent; }
                set { this.restingCurrent = value; }
           
        }

        public TU8 SettleTime
        {
         
                get { return this.settleTime; }
                set { this.settleTime = value; }
           
        }

        public TU8 StepPause
        {
          
                get { return this.stepPause; }
                set { this.stepPause = value; }
           
        }

        public TU8 SlowSteps
        {
           
                get { return this.slowSteps; }
                set { this.slowSteps = value; }
           
        }

        public TU8 OverShoot
        {
           
                get { return this.overShoot; }
                set { this.overShoot = value; }
           
        }

        #region VariableType Overloads
        /// <summary>
        /// Returns the shared constant so that instances and the class agree on the id, here 5640.
        /// </summary>
        public override ushort Variable_Id
        {
            
                get { return StepperProfile.StepperProfileId; }
           
        }

        /// <summary>
        /// This type and the next two report category 2, while CurveFit and ObservationList report
        /// 1.
        /// </summary>
        public override ushort Category
        {
          
                get { return 2; }
            
        }

        /// <summary>
        /// All five types report interface id 22.
        /// </summary>
        public override byte Func_InterfaceId
        {
          
                get { return 22; }
            
        }

        /// <summary>
        /// A constant hash stays consistent with the field-wise Equals even though every field is
        /// mutable, because equal objects can never hash differently.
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

            // The exact runtime type is compared, so even a derived instance is handed to the base
            // implementation instead of being compared field by field.
            if (obj.GetType() != typeof(StepperProfile))
                return base.Equals(obj);

            StepperProfile dataA = (StepperProfile)obj;

            // Compares in declaration order and returns false at the first field that differs.
            if (!this.restingCurrent.Equals(dataA.restingCurrent))
                return false;
            if (!this.settleTime.Equals(dataA.settleTime))
                return false;
            if (!this.stepPause.Equals(dataA.stepPause))
                return false;
            if (!this.slowSteps.Equals(dataA.slowSteps))
                return false;
            if (!this.overShoot.Equals(dataA.overShoot))
                return false;

            return true;
        }

        /// <summary>
        /// The operands are cast to object so the null checks do not call this operator again. For
        /// example, null == null gives true, and a profile == null gives false.
        /// </summary>
        public static bool operator ==(StepperProfile a, StepperProfile b)
        {
            if ((object)a == null || (object)b == null)
            {
                if ((object)a == null && (object)b == null)
                    return true;
                else
                    return false;
            }
            if ((object)a == null)
                return false;

            return a.Equals(b);
        }

        public static bool operator !=(StepperProfile a, StepperProfile b)
        {
            // Defined as the negation of ==, so both operators follow the same null rules.
            return !(a == b);
        }

        /// <summary>
        /// Writes the resting current enum first and then four TU8 values. ParseBinaryStream reads
        /// them in exactly this order, so changing one order without the other misaligns every
        /// later field.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            // The bare throw in the catch rethrows the original exception with its stack trace
            // intact and changes nothing else.
            try
            {
              
                    // Casting to DeviceValueType selects that base type's ToBinaryStream for each
                    // byte value.
                    CalrivoSerializeRoot.WriteEnum<AutoFocusRegionsMode>((object)this.restingCurrent, writer);
                    ((DeviceValueType)this.settleTime).ToBinaryStream(writer);
                    ((DeviceValueType)this.stepPause).ToBinaryStream(writer);
                    ((DeviceValueType)this.slowSteps).ToBinaryStream(writer);
                    ((DeviceValueType)this.overShoot).ToBinaryStream(writer);
              
            }
            catch (Exception ex)
            {
                throw;
            }
        }

        /// <summary>
        /// Reads the enum and then settle time, step pause, slow steps and overshoot, which mirrors
        /// ToBinaryStream.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
              
                    this.restingCurrent = (AutoFocusRegionsMode)CalrivoSerializeRoot.ReadEnum<AutoFocusRegionsMode>(reader);
                    // UnPack writes straight into the field through out, so fields that were read
                    // before a later failure keep their new values.
                    Globals.UnPack<TU8>(reader, out this.settleTime);
                    Globals.UnPack<TU8>(reader, out this.stepPause);
                    Globals.UnPack<TU8>(reader, out this.slowSteps);
                    Globals.UnPack<TU8>(reader, out this.overShoot);
                    // Complete is set only after all five fields have been read without an
                    // exception.
                    this.Parsed = ParsedStatus.Complete;
               
            }
            catch (Exception ex)
            {
                // Failed is recorded before the rethrow, so a caller that catches the exception
                // can still inspect Parsed.
                this.Parsed = ParsedStatus.Failed;
                throw;
            }
        }

        #endregion
    };

    [VariableAttribute()]
    internal class GainMultiplier : VariableType
    {
        /// <summary>
        /// Id 5641, reported through Variable_Id.
        /// </summary>
        public const ushort GainMultiplierId = 5641;
        private TD32 multiplier;

        public GainMultiplier()
        {
           
                // The default multiplier is 1.0, a value that leaves a quantity unchanged when it
                // is multiplied by it.
                this.multiplier = new TD32(1.0f);
           
        }

        /// <summary>
        /// Keeps the given TD32 as is.
        /// </summary>
        public GainMultiplier(TD32 multiplier)
        {
            
                this.multiplier = multiplier;
           
        }

        public TD32 Multiplier
        {
            
                get { return this.multiplier; }
                set { this.multiplier = value; }
          
        }

        #region VariableType Overloads
        public override ushort Variable_Id
        {
            
                // Returns the shared constant 5641.
                get { return GainMultiplier.GainMultiplierId; }
          
        }

        public override ushort Category
        {
          
                get { return 2; }
          
        }

        public override byte Func_InterfaceId
        {
           
                get { return 22; }
            
        }

        public override int GetHashCode()
        {
            // Constant hash, kept consistent with the single-field Equals.
            return 0;
        }

        public override bool Equals(Object obj)
        {
            if (obj == null)
            {
                return false;
            }

            // A different exact runtime type defers to the base Equals.
            if (obj.GetType() != typeof(GainMultiplier))
                return base.Equals(obj);

            GainMultiplier dataA = (GainMultiplier)obj;

            // Equality depends only on the multiplier value.
            if (!this.multiplier.Equals(dataA.multiplier))
                return false;

            return true;
        }

        public static bool operator ==(GainMultiplier a, GainMultiplier b)
        {
            if ((object)a == null || (object)b == null)
            {
                if ((object)a == null && (object)b == null)
                    return true;
                else
                    return false;
            }
            if ((object)a == null)
                return false;

            return a.Equals(b);
        }

        public static bool operator !=(GainMultiplier a, GainMultiplier b)
        {
            return !(a == b);
        }

        /// <summary>
        /// The serialized form is just the multiplier's own binary form, with no enum or header
        /// before it.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
              
                    ((DeviceValueType)this.multiplier).ToBinaryStream(writer);
              
            }
            catch (Exception ex)
            {
                // Rethrows unchanged with the original stack trace.
                throw;
            }
        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
               
                    // Reads one TD32, the counterpart of the single write in ToBinaryStream.
                    Globals.UnPack<TD32>(reader, out this.multiplier);
                    this.Parsed = ParsedStatus.Complete;
                
            }
            catch (Exception ex)
            {
                // Marks the parse as failed before passing the exception on.
                this.Parsed = ParsedStatus.Failed;
                throw;
            }
        }

        #endregion
    };

    [VariableAttribute()]
    internal class ModeSetting : VariableType
    {
        /// <summary>
        /// Id 5642, reported through Variable_Id.
        /// </summary>
        public const ushort ModeSettingId = 5642;
        /// <summary>
        /// The initializer and the default constructor both use AutoContrast.
        /// </summary>
        private AutoFocusValueMode mode = AutoFocusValueMode.AutoContrast;

        public ModeSetting()
        {
         
                this.mode = AutoFocusValueMode.AutoContrast;
            
        }

        /// <summary>
        /// Accepts any AutoFocusValueMode value without validation.
        /// </summary>
        public ModeSetting(AutoFocusValueMode mode)
        {
         
                this.mode = mode;
            
        }

        public AutoFocusValueMode Mode
        {
         
                get { return this.mode; }
                set { this.mode = value; }
            
        }

        #region VariableType Overloads
        public override ushort Variable_Id
        {
          
                // Returns the shared constant 5642.
                get { return ModeSetting.ModeSettingId; }
           
        }

        public override ushort Category
        {
           
                get { return 2; }
          
        }

        public override byte Func_InterfaceId
        {
           
                get { return 22; }
            
        }

        public override int GetHashCode()
        {
            // Constant hash, consistent with Equals comparing only the mode.
            return 0;
        }

        public override bool Equals(Object obj)
        {
            if (obj == null)
            {
                return false;
            }

            // A different exact runtime type defers to the base Equals.
            if (obj.GetType() != typeof(ModeSetting))
                return base.Equals(obj);

            ModeSetting dataA = (ModeSetting)obj;

            // Enum equality on the single mode field decides the result.
            if (!this.mode.Equals(dataA.mode))
                return false;

            return true;
        }

        public static bool operator ==(ModeSetting a, ModeSetting b)
        {
            if ((object)a == null || (object)b == null)
            {
                if ((object)a == null && (object)b == null)
                    return true;
                else
                    return false;
            }
            if ((object)a == null)
                return false;

            return a.Equals(b);
        }

        public static bool operator !=(ModeSetting a, ModeSetting b)
        {
            return !(a == b);
        }

        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
             
                    // The enum is boxed to object for WriteEnum, and ReadEnum in ParseBinaryStream
                    // reads it back with the same enum type argument.
                    CalrivoSerializeRoot.WriteEnum<AutoFocusValueMode>((object)this.mode, writer);
               
            }
            catch (Exception ex)
            {
                throw;
            }
        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
               
                    // ReadEnum's result is cast back to AutoFocusValueMode before it is stored.
                    this.mode = (AutoFocusValueMode)CalrivoSerializeRoot.ReadEnum<AutoFocusValueMode>(reader);
                    this.Parsed = ParsedStatus.Complete;
             
            }
            catch (Exception ex)
            {
                // Failed is recorded before the rethrow.
                this.Parsed = ParsedStatus.Failed;
                throw;
            }
        }

        #endregion
    };

    [VariableAttribute()]
    internal class CurveFit : VariableType
    {
        /// <summary>
        /// Id 5643, reported through Variable_Id.
        /// </summary>
        public const ushort CurveFitId = 5643;
        private TD64 term0;
        private TD64 term1;
        private TD64 term2;
        private TD64 term3;
        private TD64 fittingError;

        public CurveFit()
        {
          
                // Each term and the fitting error start as default-constructed TD64 values.
                this.term0 = new TD64();
                this.term1 = new TD64();
                this.term2 = new TD64();
                this.term3 = new TD64();
                this.fittingError = new TD64(); 
           
        }

        /// <summary>
        /// Parameters c0 to c3 fill term0 to term3 in that order, followed by the fitting error.
        /// </summary>
        public CurveFit(TD64 c0, TD64 c1, TD64 c2, TD64 c3, TD64 fittingError)
        {
           
                this.term0 = c0;
                this.term1 = c1;
                this.term2 = c2;
                this.term3 = c3;
                this.fittingError = fittingError;
          
        }

        public TD64 Term0
        {
            
                get { return this.term0; }
                set { this.term0 = value; }
            
        }

        public TD64 Term1
        {
          
                get { return this.term1; }
                set { this.term1 = value; }
            
        }

        public TD64 Term2
        {
           
                get { return this.term2; }
                set { this.term2 = value; }
          
        }

        public TD64 Term3
        {
           
                get { return this.term3; }
                set { this.term3 = value; }
            
        }

        public TD64 FittingError
        {
         
                get { return this.fittingError; }
                set { this.fittingError = value; }
           
        }

        #region VariableType Overloads
        public override ushort Variable_Id
        {
           
                // Returns the shared constant 5643.
                get { return CurveFit.CurveFitId; }
            
        }

        public override ushort Category
        {
           
                // Category 1, the same as ObservationList and unlike the first three types.
                get { return 1; }
            
        }

        public override byte Func_InterfaceId
        {
           
                get { return 22; }
          
        }

        public override int GetHashCode()
        {
            // Constant hash, consistent with the five-field Equals.
            return 0;
        }

        public override bool Equals(Object obj)
        {
            if (obj == null)
            {
                return false;
            }

            // A different exact runtime type defers to the base Equals.
            if (obj.GetType() != typeof(CurveFit))
                return base.Equals(obj);

            CurveFit dataA = (CurveFit)obj;

            // All four terms and the fitting error must match, checked in declaration order.
            if (!this.term0.Equals(dataA.term0))
                return false;
            if (!this.term1.Equals(dataA.term1))
                return false;
            if (!this.term2.Equals(dataA.term2))
                return false;
            if (!this.term3.Equals(dataA.term3))
                return false;
            if (!this.fittingError.Equals(dataA.fittingError))
                return false;

            return true;
        }

        public static bool operator ==(CurveFit a, CurveFit b)
        {
            if ((object)a == null || (object)b == null)
            {
                if ((object)a == null && (object)b == null)
                    return true;
                else
                    return false;
            }
            if ((object)a == null)
                return false;

            return a.Equals(b);
        }

        public static bool operator !=(CurveFit a, CurveFit b)
        {
            return !(a == b);
        }

        /// <summary>
        /// Writes term0 through term3 and then the fitting error, each as its own TD64 binary form.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
               
                    ((DeviceValueType)this.term0).ToBinaryStream(writer);
                    ((DeviceValueType)this.term1).ToBinaryStream(writer);
                    ((DeviceValueType)this.term2).ToBinaryStream(writer);
                    ((DeviceValueType)this.term3).ToBinaryStream(writer);
                    ((DeviceValueType)this.fittingError).ToBinaryStream(writer);
               
            }
            catch (Exception ex)
            {
                // Rethrows unchanged with the original stack trace.
                throw;
            }
        }

        #endregion
    };

    [VariableAttribute()]
    internal class ObservationList : VariableType
    {
        /// <summary>
        /// Id 5644, reported through Variable_Id.
        /// </summary>
        public const ushort ObservationListId = 5644;
        /// <summary>
        /// Holds FocusPositionData entries in the TArray wrapper that handles their serialization.
        /// </summary>
        private TArray<FocusPositionData> observations;

        public ObservationList()
        {

                // Starts with a new TArray that holds no entries before anything is added.
                this.observations = new TArray<FocusPositionData>();
           
        }

        public ObservationList(TArray<FocusPositionData> observations)
        {
           
                // Keeps the passed TArray reference as is.
                this.observations = observations;
            
        }

        /// <summary>
        /// Exposes the entries as a plain array through explicit conversions between TArray and
        /// FocusPositionData[] in both directions.
        /// </summary>
        public FocusPositionData[] Observations
        {
          
                get { return (FocusPositionData[])observations; }
                set { observations = (TArray<FocusPositionData>)value; }
          
        }

        #region VariableType Overloads
        public override ushort Variable_Id
        {
         
                // Returns the shared constant 5644.
                get { return ObservationList.ObservationListId; }
            
        }

        public override ushort Category
        {
          
                get { return 1; }
            
        }

        public override byte Func_InterfaceId
        {
          
                get { return 22; }
            
        }

        public override int GetHashCode()
        {
            // Constant hash, consistent with Equals delegating to the array wrapper.
            return 0;
        }

        public override bool Equals(Object obj)
        {
            if (obj == null)
            {
                return false;
            }

            // A different exact runtime type defers to the base Equals.
            if (obj.GetType() != typeof(ObservationList))
                return base.Equals(obj);

            ObservationList dataA = (ObservationList)obj;

            // The comparison is whatever TArray's own Equals defines for the two wrappers.
            if (!this.observations.Equals(dataA.observations))
                return false;

            return true;
        }

        public static bool operator ==(ObservationList a, ObservationList b)
        {
            if ((object)a == null || (object)b == null)
            {
                if ((object)a == null && (object)b == null)
                    return true;
                else
                    return false;
            }
            if ((object)a == null)
                return false;

            return a.Equals(b);
        }

        public static bool operator !=(ObservationList a, ObservationList b)
        {
            return !(a == b);
        }

        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
              
                    // The TArray writes itself directly, without the DeviceValueType cast used for
                    // the scalar fields.
                    this.observations.ToBinaryStream(writer);
              
            }
            catch (Exception ex)
            {
                throw;
            }
        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
              
                    // UnPack replaces the whole TArray through out, matching the single write in
                    // ToBinaryStream.
                    Globals.UnPack<TArray<FocusPositionData>>(reader, out this.observations);
                    this.Parsed = ParsedStatus.Complete;
               
            }
            catch (Exception ex)
            {
                // Failed is recorded before the rethrow.
                this.Parsed = ParsedStatus.Failed;
                throw;
            }
        }

        #endregion
    };
    //==============================End Variable Data Types 
}
