/*
 * Seven message variable classes, each deriving from VariableType and holding one or two values: a
 * DoubleDeviceValue, a pair of TD64 values, or a PositionPair. Each class reports a fixed variable
 * id, a category and an interface id through overrides. The ids run 6955 to 6961, one per class,
 * and the interface id is 27 for all of them. ToBinaryStream writes the fields in a fixed order,
 * ParseBinaryStream reads them back through Globals.UnPack in that same order, and the outcome is
 * recorded in the inherited Parsed status so a caller can tell a complete parse from a failed one.
 * Equality compares the held values field by field, and the == and != operators route to Equals
 * once nulls are handled.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

#pragma warning disable 1591         // warning CS1591: Missing XML comment for publicly visible type or member

namespace DeviceMessages
{
    /// <summary>
    /// Holds a single DoubleDeviceValue. The parameterless constructor creates a fresh value, so
    /// the field is non-null until null is passed in or assigned.
    /// </summary>
    [VariableAttribute()]
    class PrincipalDistanceVariable : VariableType
    {
        /// <summary>
        /// This is the whole payload. ParseBinaryStream replaces it through an out argument rather
        /// than filling the existing object.
        /// </summary>
        private DoubleDeviceValue principalDistance;

        /// <summary>
        /// A const, so the id can be read without an instance; Variable_Id returns it for callers
        /// that only hold a VariableType.
        /// </summary>
        public const System.UInt16 VariableId = (System.UInt16)6955;

        public PrincipalDistanceVariable() { this.principalDistance = new DoubleDeviceValue(); }

        /// <summary>
        /// Keeps the given reference as is with no null check. A null here surfaces later as a
        /// NullReferenceException from Equals or ToBinaryStream, because both call members on the
        /// field.
        /// </summary>
        public PrincipalDistanceVariable(DoubleDeviceValue principalDistance)
        {
            this.principalDistance = principalDistance;
        }

        public DoubleDeviceValue PrincipalDistance
        {
            get
            {
                return this.principalDistance;
            }
            set
            {
                this.principalDistance = (DoubleDeviceValue)value;
            }
        }


        /// <summary>
        /// These three overrides return fixed values, so every instance of this class reports id
        /// 6955, category 2 and interface id 27 whatever its contents.
        /// </summary>
        public override ushort Variable_Id { get { return PrincipalDistanceVariable.VariableId; } }
        public override ushort Category { get { return (ushort)2; } }
        public override byte Func_InterfaceId { get { return (byte)27; } }


        #region object overrides

        /// <summary>
        /// Returning a constant means any two instances that Equals calls equal also hash alike,
        /// whatever their field values.
        /// </summary>
        public override int GetHashCode()
        {
            return 0;
        }

        /// <summary>
        /// The type check uses GetType with an exact match, so an instance of a subclass does not
        /// take the value path and falls through to base.Equals instead. For an exact match the
        /// result is whatever DoubleDeviceValue.Equals reports for the two fields.
        /// </summary>
        public override bool Equals(object obj)
        {
            if (obj == null)
            {
                return false;
            }
            else if (obj.GetType() == typeof(PrincipalDistanceVariable))
            {
                PrincipalDistanceVariable o = (PrincipalDistanceVariable)obj;
                if (this.principalDistance.Equals(o.principalDistance) == true)
                {
                    return true;
                }
                else
                {
                    return false;
                }
            }
            else
                return base.Equals(obj);
        }

        /// <summary>
        /// Casting to object makes the null tests use reference comparison; without the cast, left
        /// == null would call this operator again and recurse without end. Both null gives true,
        /// exactly one null gives false, and otherwise Equals decides.
        /// </summary>
        public static bool operator ==(PrincipalDistanceVariable left, PrincipalDistanceVariable right)
        {
            if (left == (object)null || right == (object)null)
            {
                if (left == (object)null && right == (object)null)
                    return true;
                else
                    return false;
            }
            else
            {
                return left.Equals(right);
            }
        }

        /// <summary>
        /// Defined as the negation of == so the two operators cannot disagree.
        /// </summary>
        public static bool operator !=(PrincipalDistanceVariable left, PrincipalDistanceVariable right)
        {
            return !(left == right);
        }


        #endregion

        #region IVarType Member

        /// <summary>
        /// Only the wrapped value is written, with no id or length. The catch rethrows with a bare
        /// throw, which keeps the original stack trace.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                this.principalDistance.ToBinaryStream((writer));
            }
            catch (Exception ex)
            {
                throw;
            }
        }

        /// <summary>
        /// Parsed becomes Complete only after the read returns normally. If UnPack throws, Parsed
        /// becomes Failed first and then the same exception propagates to the caller.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // This must read the value in the same form that ToBinaryStream writes it, or a
                // round trip would not reproduce the object.
                Globals.UnPack<DoubleDeviceValue>(reader, out this.principalDistance);
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception ex)
            {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }

        #endregion
    }

    /// <summary>
    /// Holds two TD64 values, horizontal then vertical, following the same pattern as
    /// PrincipalDistanceVariable. The parameterless constructor sets both to new TD64(0.0).
    /// </summary>
    [VariableAttribute()]
    class HorizontalVerticalValue : VariableType
    {
        private TD64 horizontalAngle;

        private TD64 verticalAngle;

        public const System.UInt16 VariableId = (System.UInt16)6956;

        public HorizontalVerticalValue() { this.horizontalAngle = new TD64(0.0); this.verticalAngle = new TD64(0.0); }

        /// <summary>
        /// The parameters ha and va map to the horizontal and vertical fields in that order.
        /// </summary>
        public HorizontalVerticalValue(TD64 ha, TD64 va)
        {
            this.horizontalAngle = ha;
            this.verticalAngle = va;
        }
        public TD64 HorizontalAngle
        {
            get
            {
                return this.horizontalAngle;
            }
            set
            {
                this.horizontalAngle = (TD64)value;
            }
        }

        public TD64 VerticalAngle
        {
            get
            {
                return this.verticalAngle;
            }
            set
            {
                this.verticalAngle = (TD64)value;
            }
        }

        /// <summary>
        /// This class reports id 6956 and category 8; the offset, span and range classes below also
        /// use category 8 and differ only in id.
        /// </summary>
        public override ushort Variable_Id { get { return HorizontalVerticalValue.VariableId; } }
        public override ushort Category { get { return (ushort)8; } }
        public override byte Func_InterfaceId { get { return (byte)27; } }

        #region object overrides

        public override int GetHashCode()
        {
            return 0;
        }

        /// <summary>
        /// For an exact type match the instances are equal only when both angles are equal, so a
        /// difference in either one gives false. Any other type falls to base.Equals.
        /// </summary>
        public override bool Equals(object obj)
        {
            if (obj == null)
            {
                return false;
            }
            else if (obj.GetType() == typeof(HorizontalVerticalValue))
            {
                HorizontalVerticalValue o = (HorizontalVerticalValue)obj;
                if (this.horizontalAngle.Equals(o.horizontalAngle) == true
                    && this.verticalAngle.Equals(o.verticalAngle) == true)
                {
                    return true;
                }
                else
                {
                    return false;
                }
            }
            else
                return base.Equals(obj);
        }

        /// <summary>
        /// The object casts keep the null checks on reference comparison and out of this operator.
        /// Two nulls compare equal; a null and an instance never do.
        /// </summary>
        public static bool operator ==(HorizontalVerticalValue left, HorizontalVerticalValue right)
        {
            if (left == (object)null || right == (object)null)
            {
                if (left == (object)null && right == (object)null)
                    return true;
                else
                    return false;
            }
            else
            {
                return left.Equals(right);
            }
        }

        public static bool operator !=(HorizontalVerticalValue left, HorizontalVerticalValue right)
        {
            return !(left == right);
        }

        #endregion

        #region IVarType Member

        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // Horizontal is written before vertical. ParseBinaryStream reads in the same
                // order, and changing either side alone would swap the two angles on a round trip.
                this.horizontalAngle.ToBinaryStream(writer);
                this.verticalAngle.ToBinaryStream(writer);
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
                // If the second read throws, horizontalAngle has already been overwritten by the
                // first, because an out argument writes straight into the field. Parsed is then
                // set to Failed and the exception is rethrown.
                Globals.UnPack<TD64>(reader, out this.horizontalAngle);
                Globals.UnPack<TD64>(reader, out this.verticalAngle);

                Parsed = ParsedStatus.Complete;
            }
            catch (Exception ex)
            {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }

        #endregion
    }

    /// <summary>
    /// Same two-field layout and behavior as HorizontalVerticalValue, holding a horizontal and a
    /// vertical offset, with id 6957 and category 8.
    /// </summary>
    [VariableAttribute()]
    class HorizontalVerticalOffset : VariableType
    {
        private TD64 horizontalOffset;

        private TD64 verticalOffset;

        public const System.UInt16 VariableId = (System.UInt16)6957;

        public HorizontalVerticalOffset() { this.horizontalOffset = new TD64(0.0); this.verticalOffset = new TD64(0.0); }

        public HorizontalVerticalOffset(TD64 ha, TD64 va)
        {
            this.horizontalOffset = ha;
            this.verticalOffset = va;
        }
        public TD64 HorizontalOffset
        {
            get
            {
                return this.horizontalOffset;
            }
            set
            {
                this.horizontalOffset = (TD64)value;
            }
        }

        public TD64 VerticalOffset
        {
            get
            {
                return this.verticalOffset;
            }
            set
            {
                this.verticalOffset = (TD64)value;
            }
        }

        public override ushort Variable_Id { get { return HorizontalVerticalOffset.VariableId; } }
        public override ushort Category { get { return (ushort)8; } }
        public override byte Func_InterfaceId { get { return (byte)27; } }

        #region object overrides

        public override int GetHashCode()
        {
            return 0;
        }

        /// <summary>
        /// Because the check uses GetType, an offset object never takes the value path against a
        /// HorizontalVerticalValue, even when the two TD64 fields hold the same numbers. That
        /// comparison falls to base.Equals.
        /// </summary>
        public override bool Equals(object obj)
        {
            if (obj == null)
            {
                return false;
            }
            else if (obj.GetType() == typeof(HorizontalVerticalOffset))
            {
                HorizontalVerticalOffset o = (HorizontalVerticalOffset)obj;
                if (this.horizontalOffset.Equals(o.horizontalOffset) == true
                    && this.verticalOffset.Equals(o.verticalOffset) == true)
                {
                    return true;
                }
                else
                {
                    return false;
                }
            }
            else
                return base.Equals(obj);
        }

        /// <summary>
        /// Both null gives true; exactly one null gives false; two instances are compared with
        /// Equals.
        /// </summary>
        public static bool operator ==(HorizontalVerticalOffset left, HorizontalVerticalOffset right)
        {
            if (left == (object)null || right == (object)null)
            {
                if (left == (object)null && right == (object)null)
                    return true;
                else
                    return false;
            }
            else
            {
                return left.Equals(right);
            }
        }

        public static bool operator !=(HorizontalVerticalOffset left, HorizontalVerticalOffset right)
        {
            return !(left == right);
        }

        #endregion

        #region IVarType Member

        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // Field order on the wire is horizontal then vertical. It must match the two
                // UnPack calls in ParseBinaryStream.
                this.horizontalOffset.ToBinaryStream(writer);
                this.verticalOffset.ToBinaryStream(writer);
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
                // Parsed is set to Complete only after both offsets have been read, so a partly
                // read offset pair is reported as Failed.
                Globals.UnPack<TD64>(reader, out this.horizontalOffset);
                Globals.UnPack<TD64>(reader, out this.verticalOffset);

                Parsed = ParsedStatus.Complete;
            }
            catch (Exception ex)
            {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }

        #endregion
    }

    /// <summary>
    /// Two TD64 spans, horizontal and vertical, with id 6958 and category 8. The parameterless
    /// constructor starts both at new TD64(0.0).
    /// </summary>
    [VariableAttribute()]
    class HorizontalVerticalSpan : VariableType
    {
        private TD64 horizontalSpan;

        private TD64 verticalSpan;

        public const System.UInt16 VariableId = (System.UInt16)6958;

        public HorizontalVerticalSpan() { this.horizontalSpan = new TD64(0.0); this.verticalSpan = new TD64(0.0); }

        public HorizontalVerticalSpan(TD64 ha, TD64 va)
        {
            this.horizontalSpan = ha;
            this.verticalSpan = va;
        }
        public TD64 HorizontalSpan
        {
            get
            {
                return this.horizontalSpan;
            }
            set
            {
                this.horizontalSpan = (TD64)value;
            }
        }

        public TD64 VerticalSpan
        {
            get
            {
                return this.verticalSpan;
            }
            set
            {
                this.verticalSpan = (TD64)value;
            }
        }

        public override ushort Variable_Id { get { return HorizontalVerticalSpan.VariableId; } }
        public override ushort Category { get { return (ushort)8; } }
        public override byte Func_InterfaceId { get { return (byte)27; } }

        #region object overrides

        public override int GetHashCode()
        {
            return 0;
        }

        /// <summary>
        /// Equal only when both spans match under TD64.Equals and the runtime type is exactly this
        /// class.
        /// </summary>
        public override bool Equals(object obj)
        {
            if (obj == null)
            {
                return false;
            }
            else if (obj.GetType() == typeof(HorizontalVerticalSpan))
            {
                HorizontalVerticalSpan o = (HorizontalVerticalSpan)obj;
                if (this.horizontalSpan.Equals(o.horizontalSpan) == true
                    && this.verticalSpan.Equals(o.verticalSpan) == true)
                {
                    return true;
                }
                else
                {
                    return false;
                }
            }
            else
                return base.Equals(obj);
        }

        /// <summary>
        /// The object casts select reference comparison for the null tests, so this operator is not
        /// re-entered.
        /// </summary>
        public static bool operator ==(HorizontalVerticalSpan left, HorizontalVerticalSpan right)
        {
            if (left == (object)null || right == (object)null)
            {
                if (left == (object)null && right == (object)null)
                    return true;
                else
                    return false;
            }
            else
            {
                return left.Equals(right);
            }
        }

        public static bool operator !=(HorizontalVerticalSpan left, HorizontalVerticalSpan right)
        {
            return !(left == right);
        }

        #endregion

        #region IVarType Member

        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // Writes horizontal then vertical; ParseBinaryStream depends on this order.
                this.horizontalSpan.ToBinaryStream(writer);
                this.verticalSpan.ToBinaryStream(writer);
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
                // Reads the spans in write order. A throw from either call marks the object Failed
                // and propagates.
                Globals.UnPack<TD64>(reader, out this.horizontalSpan);
                Globals.UnPack<TD64>(reader, out this.verticalSpan);

                Parsed = ParsedStatus.Complete;
            }
            catch (Exception ex)
            {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }

        #endregion
    }

    /// <summary>
    /// Two TD64 ranges, horizontal and vertical, with id 6959 and category 8, following the same
    /// layout as the offset and span classes.
    /// </summary>
    [VariableAttribute()]
    class HorizontalVerticalRange : VariableType
    {
        private TD64 horizontalRange;

        private TD64 verticalRange;

        public const System.UInt16 VariableId = (System.UInt16)6959;

        public HorizontalVerticalRange() { this.horizontalRange = new TD64(0.0); this.verticalRange = new TD64(0.0); }

        public HorizontalVerticalRange(TD64 ha, TD64 va)
        {
            this.horizontalRange = ha;
            this.verticalRange = va;
        }
        public TD64 HorizontalRange
        {
            get
            {
                return this.horizontalRange;
            }
            set
            {
                this.horizontalRange = (TD64)value;
            }
        }

        public TD64 VerticalRange
        {
            get
            {
                return this.verticalRange;
            }
            set
            {
                this.verticalRange = (TD64)value;
            }
        }

        public override ushort Variable_Id { get { return HorizontalVerticalRange.VariableId; } }
        public override ushort Category { get { return (ushort)8; } }
        public override byte Func_InterfaceId { get { return (byte)27; } }

        #region object overrides

        public override int GetHashCode()
        {
            return 0;
        }

        /// <summary>
        /// Both ranges must match for true, and the type must be exactly HorizontalVerticalRange;
        /// other types go to base.Equals.
        /// </summary>
        public override bool Equals(object obj)
        {
            if (obj == null)
            {
                return false;
            }
            else if (obj.GetType() == typeof(HorizontalVerticalRange))
            {
                HorizontalVerticalRange o = (HorizontalVerticalRange)obj;
                if (this.horizontalRange.Equals(o.horizontalRange) == true
                    && this.verticalRange.Equals(o.verticalRange) == true)
                {
                    return true;
                }
                else
                {
                    return false;
                }
            }
            else
                return base.Equals(obj);
        }

        /// <summary>
        /// Handles null on either side before any member call, so comparing a null variable never
        /// throws.
        /// </summary>
        public static bool operator ==(HorizontalVerticalRange left, HorizontalVerticalRange right)
        {
            if (left == (object)null || right == (object)null)
            {
                if (left == (object)null && right == (object)null)
                    return true;
                else
                    return false;
            }
            else
            {
                return left.Equals(right);
            }
        }

        public static bool operator !=(HorizontalVerticalRange left, HorizontalVerticalRange right)
        {
            return !(left == right);
        }

        #endregion

        #region IVarType Member

        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // Horizontal range goes out first, then vertical, mirroring the read order below.
                this.horizontalRange.ToBinaryStream(writer);
                this.verticalRange.ToBinaryStream(writer);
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
                // Parsed stays unset until both reads succeed; on any exception it becomes Failed
                // before the rethrow.
                Globals.UnPack<TD64>(reader, out this.horizontalRange);
                Globals.UnPack<TD64>(reader, out this.verticalRange);

                Parsed = ParsedStatus.Complete;
            }
            catch (Exception ex)
            {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }

        #endregion
    }

    /// <summary>
    /// Wraps one PositionPair with id 6960, category 1 and interface id 27. The parameterless
    /// constructor creates a fresh PositionPair.
    /// </summary>
    [VariableAttribute()]
    class ReferenceValueVariable : VariableType
    {
        private PositionPair referenceValue;

        public const System.UInt16 VariableId = (System.UInt16)6960;

        public ReferenceValueVariable() { this.referenceValue = new PositionPair(); }

        /// <summary>
        /// The parameter is named principalDistance but is stored as the reference value, with no
        /// null check.
        /// </summary>
        public ReferenceValueVariable(PositionPair principalDistance)
        {
            this.referenceValue = principalDistance;
        }

        /// <summary>
        /// Exposed as Value here, while StoredValueVariable exposes its pair as StoredValue.
        /// </summary>
        public PositionPair Value
        {
            get
            {
                return this.referenceValue;
            }
            set
            {
                this.referenceValue = (PositionPair)value;
            }
        }


        public override ushort Variable_Id { get { return ReferenceValueVariable.VariableId; } }
        public override ushort Category { get { return (ushort)1; } }
        public override byte Func_InterfaceId { get { return (byte)27; } }


        #region object overrides

        public override int GetHashCode()
        {
            return 0;
        }

        /// <summary>
        /// Equality depends only on PositionPair.Equals for the two wrapped pairs, once the runtime
        /// type is exactly ReferenceValueVariable.
        /// </summary>
        public override bool Equals(object obj)
        {
            if (obj == null)
            {
                return false;
            }
            else if (obj.GetType() == typeof(ReferenceValueVariable))
            {
                ReferenceValueVariable o = (ReferenceValueVariable)obj;
                if (this.referenceValue.Equals(o.referenceValue) == true)
                {
                    return true;
                }
                else
                {
                    return false;
                }
            }
            else
                return base.Equals(obj);
        }

        /// <summary>
        /// The casts to object keep the null tests from calling this operator again.
        /// </summary>
        public static bool operator ==(ReferenceValueVariable left, ReferenceValueVariable right)
        {
            if (left == (object)null || right == (object)null)
            {
                if (left == (object)null && right == (object)null)
                    return true;
                else
                    return false;
            }
            else
            {
                return left.Equals(right);
            }
        }

        public static bool operator !=(ReferenceValueVariable left, ReferenceValueVariable right)
        {
            return !(left == right);
        }


        #endregion

        #region IVarType Member

        /// <summary>
        /// Writes only the PositionPair, in whatever form PositionPair.ToBinaryStream produces.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                this.referenceValue.ToBinaryStream((writer));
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
                // Reads the pair back through Globals.UnPack, the counterpart of the write above,
                // then marks the parse Complete; a throw marks it Failed and is rethrown.
                Globals.UnPack<PositionPair>(reader, out this.referenceValue);
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception ex)
            {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }

        #endregion
    }

    /// <summary>
    /// Same shape as ReferenceValueVariable, wrapping one PositionPair, but with id 6961 and a
    /// property named StoredValue.
    /// </summary>
    [VariableAttribute()]
    class StoredValueVariable : VariableType
    {
        private PositionPair storedValue;

        public const System.UInt16 VariableId = (System.UInt16)6961;

        public StoredValueVariable() { this.storedValue = new PositionPair(); }

        public StoredValueVariable(PositionPair principalDistance)
        {
            this.storedValue = principalDistance;
        }

        public PositionPair StoredValue
        {
            get
            {
                return this.storedValue;
            }
            set
            {
                this.storedValue = (PositionPair)value;
            }
        }


        public override ushort Variable_Id { get { return StoredValueVariable.VariableId; } }
        public override ushort Category { get { return (ushort)1; } }
        public override byte Func_InterfaceId { get { return (byte)27; } }


        #region object overrides

        public override int GetHashCode()
        {
            return 0;
        }

        /// <summary>
        /// Because of the exact GetType check, a StoredValueVariable and a ReferenceValueVariable
        /// holding equal pairs do not match on the value path here; that comparison goes to
        /// base.Equals.
        /// </summary>
        public override bool Equals(object obj)
        {
            if (obj == null)
            {
                return false;
            }
            else if (obj.GetType() == typeof(StoredValueVariable))
            {
                StoredValueVariable o = (StoredValueVariable)obj;
                if (this.storedValue.Equals(o.storedValue) == true)
                {
                    return true;
                }
                else
                {
                    return false;
                }
            }
            else
                return base.Equals(obj);
        }

        /// <summary>
        /// Two nulls are equal, a single null is not, and two instances defer to Equals.
        /// </summary>
        public static bool operator ==(StoredValueVariable left, StoredValueVariable right)
        {
            if (left == (object)null || right == (object)null)
            {
                if (left == (object)null && right == (object)null)
                    return true;
                else
                    return false;
            }
            else
            {
                return left.Equals(right);
            }
        }

        public static bool operator !=(StoredValueVariable left, StoredValueVariable right)
        {
            return !(left == right);
        }


        #endregion

        #region IVarType Member

        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // The payload is only the PositionPair, so its serialized form alone decides what
                // this variable writes.
                this.storedValue.ToBinaryStream((writer));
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
                // The out argument replaces storedValue directly. Parsed records Complete on
                // success, and Failed before the rethrow if UnPack throws.
                Globals.UnPack<PositionPair>(reader, out this.storedValue);
                Parsed = ParsedStatus.Complete;
            }
            catch (Exception ex)
            {
                Parsed = ParsedStatus.Failed;
                throw;
            }
        }

        #endregion
    }
}
