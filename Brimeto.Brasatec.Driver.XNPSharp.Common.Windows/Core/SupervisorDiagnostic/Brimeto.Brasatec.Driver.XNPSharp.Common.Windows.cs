namespace Brimeto.Core.SupervisorDiagnostic {
    using Brimeto.Types.Devices;
    using Brimeto.Core.XnpInternal;
    using Brimeto.Core.XnpProtocol;
    using System;
    using System.IO;
    using Brimeto.Types;
    
    
    /// <summary>
    ///Information needed from the missing device
    ///</summary>
    [Brimeto.Types.Data()]
    internal class MissingInfo : DeviceValueType {
        
        /// <summary>
        ///Device name
        ///</summary>
        private TStringA name;
        
        /// <summary>
        ///Device capability identifier
        ///</summary>
        private TU16 capabilityId;
        
        /// <summary>
        ///Device serial
        ///</summary>
        private TU32 serialNumber;
        
        /// <summary>
        ///Data type id for MissingInfo
        ///</summary>
        public const ushort TypeId = 65025;
        
        /// <summary>
        ///Default constructor
        ///</summary>
        public MissingInfo() {
            name = new TStringA();
            capabilityId = new TU16();
            serialNumber = new TU32();
        }
        
        /// <summary>
        ///Constructor of initial fields
        ///</summary>
        public MissingInfo(TStringA name, TU16 capabilityId, TU32 serialNumber) {
            this.name = name;
            this.capabilityId = capabilityId;
            this.serialNumber = serialNumber;
        }
        
        /// <summary>
        ///Device name
        ///</summary>
        public TStringA Name {
            get {
                return this.name;
            }
            set {
                this.name = value;
            }
        }
        
        /// <summary>
        ///Device capability identifier
        ///</summary>
        public TU16 CapabilityId {
            get {
                return this.capabilityId;
            }
            set {
                this.capabilityId = value;
            }
        }
        
        /// <summary>
        ///Device serial
        ///</summary>
        public TU32 SerialNumber {
            get {
                return this.serialNumber;
            }
            set {
                this.serialNumber = value;
            }
        }
        
        /// <summary>
        ///Get the type id for this data type
        ///</summary>
        public override ushort Type_Id {
            get {
                // Returns the same value as the TypeId constant; the two must be kept equal.
                return 65025;
            }
        }
        
        public override int GetHashCode() {
            // Every instance hashes to the same value. This agrees with the field-based Equals,
            // but hash-based collections of these records fall back to linear comparison.
            return 0;
        }
        
        /// <summary>
        ///Provided for completeness, use "==" for equality tests
        ///</summary>
        public override bool Equals(object obj) {
            if ((obj == null)) {
                return false;
            }
            // For any other runtime type, including a subclass, the result comes from the base
            // Equals rather than from comparing fields.
            if ((obj.GetType() != typeof(MissingInfo))) {
                return base.Equals(obj);
            }
            MissingInfo v = ((MissingInfo)(obj));
            // Equal only when name, capability id and serial are all equal; each field is compared
            // with its own Equals.
            if (this.name.Equals(v.name)) {
                if (this.capabilityId.Equals(v.capabilityId)) {
                    if (this.serialNumber.Equals(v.serialNumber)) {
                        return true;
                    }
                }
            }
            return false;
        }
        
        /// <summary>
        ///Tests equality
        ///</summary>
        public static bool operator ==(MissingInfo a, MissingInfo b) {
            // Two null references are equal. A null left side with a non-null right side is
            // unequal, and a non-null left side defers to Equals, which returns false for null.
            if (ReferenceEquals(a, null)) {
                return ReferenceEquals(b, null);
            }
            return a.Equals(b);
        }
        
        /// <summary>
        ///Tests non-equality
        ///</summary>
        public static bool operator !=(MissingInfo a, MissingInfo b) {
            return !(a == b);
        }
        
        public override void ToBinaryStream(BinaryWriter writer) {
            try {
                // Writes name, capability id, then serial. ParseBinaryStream reads them back in
                // this order, so reordering here breaks round trips.
                this.name.ToBinaryStream(writer);
                this.capabilityId.ToBinaryStream(writer);
                this.serialNumber.ToBinaryStream(writer);
            }
            catch (System.Exception ) {
                throw;
            }
        }
        
        public override void ParseBinaryStream(BinaryReader reader, int count) {
            try {
                // Fields are read in the same order ToBinaryStream writes them (name, capability
                // id, serial); the two must stay in step or every later field is misread. The
                // count argument is not used, so the length comes from each field's own encoding.
                Globals.UnPack<TStringA>(reader, out this.name);
                Globals.UnPack<TU16>(reader, out this.capabilityId);
                Globals.UnPack<TU32>(reader, out this.serialNumber);
                // Parsed is marked Complete only after all three fields have been read. A read
                // that throws part way leaves earlier fields overwritten and Parsed set to Failed.
                this.Parsed = Brimeto.Types.ParsedStatus.Complete;
            }
            catch (System.Exception ) {
                this.Parsed = Brimeto.Types.ParsedStatus.Failed;
                // The exception is rethrown after Parsed is set, so callers see both the failure
                // status and the original exception.
                throw;
            }
        }
    }
    
    /// <summary>
    ///Data retrieved from the target or supervisor as part of a state transition request
    ///</summary>
    [Brimeto.Types.Data()]
    internal class StateTransitionResult : DeviceValueType {
        
        /// <summary>
        ///The requested state for the target
        ///</summary>
        private DevicePowerState stateId;
        
        /// <summary>
        ///The request status as reported
        ///</summary>
        private RequestStatus requestStatus;
        
        /// <summary>
        ///The error information provided in the response
        ///</summary>
        private GenericError genericError;
        
        /// <summary>
        ///Data type id for StateTransitionResult
        ///</summary>
        public const ushort TypeId = 65027;
        
        /// <summary>
        ///Default constructor
        ///</summary>
        public StateTransitionResult() {
            // The default state is None with an Ok status and an empty error, so a new instance
            // reports success until it is parsed or set.
            stateId = DevicePowerState.None;
            requestStatus = RequestStatus.Ok;
            genericError = new GenericError();
        }
        
        /// <summary>
        ///Constructor of initial fields
        ///</summary>
        public StateTransitionResult(DevicePowerState stateId, RequestStatus requestStatus, GenericError genericError) {
            this.stateId = stateId;
            this.requestStatus = requestStatus;
            this.genericError = genericError;
        }
        
        /// <summary>
        ///The requested state for the target
        ///</summary>
        public DevicePowerState StateId {
            get {
                return this.stateId;
            }
            set {
                this.stateId = value;
            }
        }
        
        /// <summary>
        ///The request status as reported
        ///</summary>
        public RequestStatus RequestStatus {
            get {
                return this.requestStatus;
            }
            set {
                this.requestStatus = value;
            }
        }
        
        /// <summary>
        ///The error information provided in the response
        ///</summary>
        public GenericError GenericError {
            get {
                return this.genericError;
            }
            set {
                this.genericError = value;
            }
        }
        
        /// <summary>
        ///Get the type id for this data type
        ///</summary>
        public override ushort Type_Id {
            get {
                // Must match the TypeId constant.
                return 65027;
            }
        }
        
        /// <summary>
        /// Constant hash, matching the field-based Equals; see the same note on MissingInfo.
        /// </summary>
        public override int GetHashCode() {
            return 0;
        }
        
        /// <summary>
        ///Provided for completeness, use "==" for equality tests
        ///</summary>
        public override bool Equals(object obj) {
            if ((obj == null)) {
                return false;
            }
            // Objects of a different runtime type are passed to the base Equals instead of having
            // their fields compared.
            if ((obj.GetType() != typeof(StateTransitionResult))) {
                return base.Equals(obj);
            }
            StateTransitionResult v = ((StateTransitionResult)(obj));
            // All three of state, status and error must match; the error block is compared with
            // its own Equals.
            if (this.stateId.Equals(v.stateId)) {
                if (this.requestStatus.Equals(v.requestStatus)) {
                    if (this.genericError.Equals(v.genericError)) {
                        return true;
                    }
                }
            }
            return false;
        }
        
        /// <summary>
        ///Tests equality
        ///</summary>
        public static bool operator ==(StateTransitionResult a, StateTransitionResult b) {
            // Null is equal only to null; otherwise Equals decides.
            if (ReferenceEquals(a, null)) {
                return ReferenceEquals(b, null);
            }
            return a.Equals(b);
        }
        
        /// <summary>
        ///Tests non-equality
        ///</summary>
        public static bool operator !=(StateTransitionResult a, StateTransitionResult b) {
            return !(a == b);
        }
        
        public override void ParseBinaryStream(BinaryReader reader, int count) {
            try {
                // State and status are read as enums before the error block, in that order. This
                // record has no ToBinaryStream override here, so it is only parsed in this file.
                this.stateId = ((DevicePowerState)(CalrivoSerializeRoot.ReadEnum<DevicePowerState>(reader)));
                this.requestStatus = ((RequestStatus)(CalrivoSerializeRoot.ReadEnum<RequestStatus>(reader)));
                Globals.UnPack<GenericError>(reader, out this.genericError);
                this.Parsed = Brimeto.Types.ParsedStatus.Complete;
            }
            catch (System.Exception ) {
                this.Parsed = Brimeto.Types.ParsedStatus.Failed;
                throw;
            }
        }
    }
    
    /// <summary>
    ///Information needed from the test device
    ///</summary>
    [Brimeto.Types.Data()]
    internal class TestModeInfo : DeviceValueType {
        
        /// <summary>
        ///Device of test mode
        ///</summary>
        private TU8 deviceType;
        
        /// <summary>
        ///Device serial
        ///</summary>
        private TU32 deviceSerial;
        
        /// <summary>
        ///Test mode
        ///</summary>
        private TU32 testMode;
        
        /// <summary>
        ///Data type id for TestModeInfo
        ///</summary>
        public const ushort TypeId = 65028;
        
        /// <summary>
        ///Default constructor
        ///</summary>
        public TestModeInfo() {
            deviceType = new TU8();
            deviceSerial = new TU32();
            testMode = new TU32();
        }
        
        /// <summary>
        ///Constructor of initial fields
        ///</summary>
        public TestModeInfo(TU8 deviceType, TU32 deviceSerial, TU32 testMode) {
            this.deviceType = deviceType;
            this.deviceSerial = deviceSerial;
            this.testMode = testMode;
        }
        
        /// <summary>
        ///Device of test mode
        ///</summary>
        public TU8 DeviceType {
            get {
                return this.deviceType;
            }
            set {
                this.deviceType = value;
            }
        }
        
        /// <summary>
        ///Device serial
        ///</summary>
        public TU32 DeviceSerial {
            get {
                return this.deviceSerial;
            }
            set {
                this.deviceSerial = value;
            }
        }
        
        /// <summary>
        ///Test mode
        ///</summary>
        public TU32 TestMode {
            get {
                return this.testMode;
            }
            set {
                this.testMode = value;
            }
        }
        
        /// <summary>
        ///Get the type id for this data type
        ///</summary>
        public override ushort Type_Id {
            get {
                // Must match the TypeId constant.
                return 65028;
            }
        }
        
        /// <summary>
        /// Constant hash, consistent with the field-based Equals.
        /// </summary>
        public override int GetHashCode() {
            return 0;
        }
        
        /// <summary>
        ///Provided for completeness, use "==" for equality tests
        ///</summary>
        public override bool Equals(object obj) {
            if ((obj == null)) {
                return false;
            }
            // A different runtime type is handed to the base Equals.
            if ((obj.GetType() != typeof(TestModeInfo))) {
                return base.Equals(obj);
            }
            TestModeInfo v = ((TestModeInfo)(obj));
            // Device type, serial and test mode must all match.
            if (this.deviceType.Equals(v.deviceType)) {
                if (this.deviceSerial.Equals(v.deviceSerial)) {
                    if (this.testMode.Equals(v.testMode)) {
                        return true;
                    }
                }
            }
            return false;
        }
        
        /// <summary>
        ///Tests equality
        ///</summary>
        public static bool operator ==(TestModeInfo a, TestModeInfo b) {
            // Null is equal only to null; otherwise Equals decides.
            if (ReferenceEquals(a, null)) {
                return ReferenceEquals(b, null);
            }
            return a.Equals(b);
        }
        
        /// <summary>
        ///Tests non-equality
        ///</summary>
        public static bool operator !=(TestModeInfo a, TestModeInfo b) {
            return !(a == b);
        }
        
        public override void ParseBinaryStream(BinaryReader reader, int count) {
            try {
                // Reads one TU8 followed by two TU32 values, in field order; the count argument is
                // not used. Only parsing is defined for this record in this file.
                Globals.UnPack<TU8>(reader, out this.deviceType);
                Globals.UnPack<TU32>(reader, out this.deviceSerial);
                Globals.UnPack<TU32>(reader, out this.testMode);
                // Set only after all three reads succeed; a failure sets Failed and rethrows.
                this.Parsed = Brimeto.Types.ParsedStatus.Complete;
            }
            catch (System.Exception ) {
                this.Parsed = Brimeto.Types.ParsedStatus.Failed;
                throw;
            }
        }
    }
}
