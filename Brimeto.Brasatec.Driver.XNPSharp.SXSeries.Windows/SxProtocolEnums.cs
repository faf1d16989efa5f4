// The SX protocol enumerations that the messages and the driver use: the values the instrument
// sends and takes (read and written by CalrivoSerializeRoot.ReadEnum/WriteEnum in their
// underlying size). Only the member names come from the code, which shows no numbers: the
// numbers are the members' order, the default (Unknown, None, Off, ...) first.
namespace DeviceMessages
{
    internal enum ActiveBinaryKind : byte
    {
        a = 0,
    }

    internal enum ActiveTarget : byte
    {
        Brasatec = 0,
        DirectReflex = 1,
        Prism = 2,
    }

    internal enum AutoFocusRegionsMode : byte
    {
        FullFieldOfView = 0,
    }

    internal enum AutoFocusValueMode : byte
    {
        AutoContrast = 0,
    }

    internal enum CalibrationPointCount : byte
    {
        Standard = 0,
    }

    internal enum CameraTransformMode : byte
    {
        None = 0,
    }

    internal enum CenterOfGravityMethod : byte
    {

    }

    internal enum DistanceStatus : byte
    {
        a = 0,
        OK = 1,
        Ok = OK,
    }

    internal enum DriverFeature : ushort
    {
        DeviceVersion = 0,
        DeviceSerial = 1,
        DeviceName = 2,
        DeviceLabel = 3,
        DeviceModel = 4,
        DistanceMeter = 5,
        fj = 6,
        ew = 7,
        fh = 8,
        Camera1 = 9,
        Camera2 = 10,
    }

    internal enum ExposureMode : byte
    {
        a = 0,
        Optimised = 1,
        Normal = 2,
    }

    internal enum FileOpenMode : byte
    {
        Read = 0,
    }

    internal enum FileStorageType : byte
    {

    }

    internal enum FlashArea : byte
    {
        Unknown = 0,
        kFlashAreaCalibration = 1,
    }

    internal enum FlashArea2 : byte
    {
        a = 0,
        ArchiveCurrent = 1,
    }

    internal enum FlashLayout : byte
    {
        a = 0,
    }

    internal enum ImStatus : byte
    {
        Unknown = 0,
    }

    internal enum InterleaveLevel : byte
    {
        Default = 0,
    }

    internal enum LaserPointer : byte
    {
        Off = 0,
        On = 1,
    }

    internal enum LaserPointerFlashingMode : byte
    {
        Off = 0,
        Flashing = 1,
    }

    internal enum LaserPointerPowerMode : byte
    {
        Off = 0,
        Standard = 1,
        Alignment = 2,
        Positioning = 3,
    }

    internal enum LaserStatus : byte
    {
        Off = 0,
    }

    internal enum LockMode : byte
    {
        LockedOnLastPoint = 0,
        Unlocked = 1,
        Standard = 2,
        LongRange = 3,
    }

    internal enum LockState : byte
    {
        Unknown = 0,
        Locked = 1,
    }

    internal enum MeasureMode2 : byte
    {
        a = 0,
        TransitMode = 1,
    }

    internal enum MeasureStatus : byte
    {
        a = 0,
        OK = 1,
        Valid = 2,
    }

    internal enum MeasureType : byte
    {
        Single = 0,
    }

    internal enum MeasurementStatus : byte
    {
        Unknown = 0,
        Normal = 1,
        Error = 2,
        Locked = 3,
        Setting = 4,
        MultiWay = 5,
        b = 6,
        c = 7,
        Corrected = 8,
        a = 9,
    }

    internal enum MovementStatus : byte
    {
        Unknown = 0,
        Standby = 1,
        Stopped = 2,
    }

    internal enum ObservationStatus : byte
    {
        Unknown = 0,
        Ok = 1,
        Warning = 2,
        NoTarget = 3,
        TargetLost = 4,
        LowSignal = 5,
        NoDistance = 6,
        AngleInvalid = 7,
        DistanceInvalid = 8,
    }

    internal enum OutputRate : byte
    {
        b = 0,
        mode_10_100Hz = 1,
        c = 2,
        d = 3,
    }

    internal enum PanoramaResolution2 : byte
    {
        Default = 0,
        Full = 1,
        Half = 2,
        Quarter = 3,
    }

    internal enum PanoramaResolution3 : byte
    {

    }

    internal enum PointFormat : byte
    {
        Default = 0,
        TP3D_FORMAT_XYZ_FLOAT = 1,
    }

    internal enum PointStatus : byte
    {
        OK = 0,
    }

    internal enum ReflectorStringSizeType : byte
    {
        NotDefined = 0,
    }

    internal enum RunState : byte
    {
        Idle = 0,
    }

    internal enum ScanCompletionStatus : byte
    {
        a = 0,
        b = 1,
        Interrupted = 2,
        c = 3,
    }

    internal enum ScanResolution : byte
    {
        Low = 0,
        Normal = 1,
        High = 2,
        Highest = 3,
        TP3D_VERTICAL_RESOLUTION_1MM_HORIZONTAL_RESOLUTION_1MM_RESOLUTION_AT_100M = 4,
    }

    internal enum ScanState2 : byte
    {
        a = 0,
        Paused = 1,
    }

    internal enum SearchResult : byte
    {
        WrongMode = 0,
        NotFound = 1,
    }

    internal enum ShutterStrategy : byte
    {

    }

    internal enum StepperDirection : byte
    {

    }

    internal enum TaskHandle : byte
    {
        Tracking = 0,
        e = 1,
        Joystick = 2,
        TurnTo = 3,
        Measurement = 4,
        Scan = 5,
        Tilt = 6,
        h = 7,
        i = 8,
        Search = 9,
        Panorama = 10,
        m = 11,
    }

    internal enum TiltAnglesStatus : byte
    {
        a = 0,
        Unknown = 1,
    }

    internal enum TrackingMode2 : byte
    {
        a = 0,
        c = 1,
        mode_laserPoint = 2,
        Brasatec = 3,
    }

    internal enum VideoDistanceMode : byte
    {
        Video = 0,
        Standard = 1,
    }

    internal enum FwBankMagicIdDescr : byte
    {
        a = 0,
    }

    internal enum FwBankCrcDescr : byte
    {

    }

    internal enum FwBankStatusDescr : byte
    {

    }

    internal enum lv : byte
    {
        Success = 0,
    }

    internal enum SubControllerBinary : byte
    {
        a = 0,
    }

    internal enum PrismSpeed : byte
    {
        a = 0,
    }

    internal enum StaticControlQuality : byte
    {
        a = 0,
    }

    internal enum BounceCause : byte
    {
    }

    internal enum BounceDirection : byte
    {
    }

    internal enum Mode : byte
    {
    }

    internal enum FunctionErrorCode : byte
    {
        FixErrorAbsAngPosLost = 1,
        FirmwareComError = 2,
        EsiRtfsTimeSyncError = 3,
        Rpc32MessageFpgaError = 4,
        RequiresKxyCalibration = 5,
        DefTimeoutWaitingForStaticControlEvents = 6,
        ServoErrorFrictionDetected = 7,
        FixErrorBadSlopeDistance = 8,
        FixErrorSrxPllNotLocked = 9,
        ServoErrorEndstop = 10,
        FixErrorTiltNotOk = 11,
        HpsTrackingError = 12,
        FixErrorTimeoutWaitingForPositionComplete = 13,
        FixErrorComputeVariableAreaFailed = 14,
        EdmErrorCheckSumSpi = 15,
        EdmErrorFailedSpiPackageCount = 16,
        EdmErrorEdmFlagFromDafneSpi = 17,
        EdmErrorGwiStepped = 18,
        EdmErrorInvalidGwiAppl = 19,
        EdmErrorMissingPrfReference = 20,
        EdmErrorPrfLostToSenderFpga = 21,
        EdmErrorLaserSafetyAlarm = 22,
        EdmErrorDafneFpgaErrorInt = 23,
        EdmErrorApdBroken = 24,
        EdmErrorTempWarning = 25,
        EdmErrorTempShutdown = 26,
        EdmErrorLaserCoefficients = 27,
        EdmErrorSeedLaserTempTimeout = 28,
        EdmErrorFatBoard = 29,
        EdmErrorValueNotPossible = 30,
        EdmErrorRfeBoard = 31,
        EdmErrorSrxFw = 32,
        TmeTargetUnstableOutliers = 33,
        VisionErrorMatchingFrameOutsideImage = 34,
        VisionErrorExtendedFrameOutsideImage = 35,
        VisionErrorMatchingValueBelowThreshold = 36,
        VisionErrorMatchingLocationIsOnEdge = 37,
        ErrOffsetTooLarge = 38,
        LazerFunctionError = 39,
    }

    internal enum SensorErrorCode : byte
    {
        HwInternalError = 1,
        FlashError = 2,
        RamError = 3,
        IicError = 4,
        SmsbHardwareError = 5,
        SmsbLightLow = 6,
        CamdCaptureFailed = 7,
        FilesystemError = 8,
        OnewireMissingBoard = 9,
    }

    internal enum TMCVariableType : ushort
    {
        Profiling2 = 0x0100,
        Profiling = 0x0200,
        Miscellaneous = 0x0400,
    }

    internal enum CapabilityId : ushort
    {
        Compensation = 0,
        Beam = 1,
        Levelled = 2,
        Laser = 3,
        ep = 4,
        er = 5,
        eu = 6,
        eq = 7,
        fn = 8,
        SensorError = 9,
        CommunicationError = 10,
        Camera = 11,
        LaserPointer = 12,
        TelescopeCamera = 13,
        PrimaryCamera = 14,
        OverviewCamera = 15,
        PlummetCamera = 16,
        ZoomLevels = 17,
        CameraSettings = 18,
        ExposureControl = 19,
        Navigation = 20,
    }

    internal enum Interfaces : byte
    {
        Item3 = 3,
    }

    internal enum TiltCompensationState : byte
    {
        Off = 0,
        On = 1,
        a = 2,
    }

    internal enum MeasureMode : byte
    {
        AnglesAndDistance = 0,
        AnglesOnly = 1,
        mode_auto = 2,
    }

    internal enum InstrumentStatusMode : byte
    {
        SingleShot = 0,
    }

    internal enum TiltMachineState : byte
    {
    }

    internal enum CameraMode : byte
    {
        Video1 = 0,
        Video2 = 1,
    }
}

internal enum TrackerMode : byte
{
    Default = 0,
}

internal enum TargetMode : byte
{
    Default = 0,
}
