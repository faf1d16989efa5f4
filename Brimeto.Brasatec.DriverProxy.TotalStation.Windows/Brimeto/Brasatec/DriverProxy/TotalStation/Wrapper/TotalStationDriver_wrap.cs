/*
 * Declares the enumerations that the wrapper layer uses for total station settings, states and
 * parameter kinds, such as buttons, search, tracking, targets, lasers, focus and service
 * information. None sets explicit values or carries a Flags attribute, so each member's value is
 * its zero-based position, and the values do not form bit flags. Reordering or inserting members
 * therefore changes the integer behind every later name. That matters to any code that stores,
 * casts or exchanges these values as numbers.
 */
namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper
{
    public enum ButtonTypeProxy
    {
        BT_Twist,
        BT_Up,
        BT_Down,
        BT_Enter,
        BT_Side
    } ;

    /// <summary>
    /// Members run clockwise from DP_Up, so DP_Up is 0, DP_Right is 2, DP_Down is 4 and DP_UpLeft
    /// is 7.
    /// </summary>
    public enum DirectionPresetProxy
    {
        DP_Up,
        DP_UpRight,
        DP_Right,
        DP_DownRight,
        DP_Down,
        DP_DownLeft,
        DP_Left,
        DP_UpLeft
    } ;

    public enum DisplayElementTypeProxy
    {
        DET_Text,
        DET_Bitmap
    } ;

    public enum FieldCalibrationStatusProxy
    {
        FCS_Ok,
        FCS_AngleSensorError,
        FCS_AngleSensorNeedsCalibration,
        FCS_AngleSensorNeedsCheck
    } ;

    public enum GreenHighPowerLaserModeProxy
    {
        GPLM_Off,
        GPLM_Low,
        GPLM_High
    } ;

    public enum GreenHighPowerLaserStateProxy
    {
        GPLS_Ok,
        GPLS_Overheat,
        GPLS_OverheatShutdown,
        GPLS_Service
    } ;

    public enum InstrumentFaceProxy
    {
        IF_Face1,
        IF_Face2
    } ;

    public enum JoystickTurnTypeProxy
    {
        JTT_VariableDirection,
        JTT_PresetDirection
    } ;

    public enum KnobSpeedModeProxy
    {
        KSM_Normal,
        KSM_ConstantSpeed
    } ;

    public enum LaserPointerOperationModeProxy
    {
        LPOM_Off,
        LPOM_LowLight,
        LPOM_Standard,
        LPOM_ExtendedRangeFlashing
    } ;

    public enum MeasurementModeProxy
    {
        MM_Fine,
        MM_Coarse
    } ;

    /// <summary>
    /// MPT_DistancePrecision is 0 and MPT_Distance is 5; adding a new kind after MPT_Distance keeps
    /// the existing six values unchanged.
    /// </summary>
    public enum MeasurementParameterTypeProxy
    {
        MPT_DistancePrecision,
        MPT_Mode,
        MPT_EdmTimeout,
        MPT_PointList,
        MPT_Angles,
        MPT_Distance
    } ;

    public enum MeasurementStateProxy
    {
        MS_Measuring,
        MS_NotMeasuring,
        MS_Cancelling
    } ;

    public enum MeasurementTypeProxy
    {
        MT_Angles,
        MT_AnglesAndDistance
    } ;

    public enum Prism360DegreeTargetLockModeProxy
    {
        PTLM_Active,
        PTLM_ShortRangeOptimization
    } ;

    public enum RadioModeProxy
    {
        RM_Single,
        RM_Base
    } ;

    public enum SearchModeProxy
    {
        SM_TargetByTarget,
        SM_CoarseAndFine,
        SM_Download,
        SM_Coarse
    } ;

    public enum SearchParameterTypeProxy
    {
        SPT_RelativeAngles,
        SPT_HorizontalAngle,
        SPT_AbsoluteAngles,
        SPT_SearchMode,
        SPT_SearchView,
        SPT_TargetMode
    } ;

    public enum SearchStateProxy
    {
        SS_Searching,
        SS_NotSearching
    } ;

    public enum SearchViewProxy
    {
        SV_WideView,
        SV_SmallView,
        SV_WideAndSmallView
    } ;

    /// <summary>
    /// There are seven kinds, from SIT_NextServiceDate at 0 to SIT_LaserHighPowerRuntime at 6.
    /// </summary>
    public enum ServiceInfoTypeProxy
    {
        SIT_NextServiceDate,
        SIT_RuntimeInfo,
        SIT_RuntimeLeftInfo,
        SIT_ServiceRequiredInfo,
        SIT_LaserNeedsService,
        SIT_LaserLowPowerRuntime,
        SIT_LaserHighPowerRuntime
    } ;

    public enum ServoFocusParameterTypeProxy
    {
        SFPT_FocusMode,
        SFPT_DistanceMeters,
        SFPT_PositionStep
    } ;

    public enum ServoFocusStateProxy
    {
        SFS_Focusing,
        SFS_NotMoving
    } ;

    /// <summary>
    /// Unlike most enums here, these members carry no prefix; Off is 0 and OnIfUnLocked is 6.
    /// </summary>
    public enum StatusLightStateProxy
    {
        Off,
        On,
        Slow,
        Fast,
        FastIfLocked,
        OnIfLocked,
        OnIfUnLocked
    } ;

    public enum StatusLightTypeProxy
    {
        RedLED,
        GreenLED,
        BlueLED,
        WhiteLED
    } ;

    public enum TSObservationTypeProxy
    {
        OT_AngleObservation,
        OT_DistanceObservation,
        OT_AngleObservationPrecision,
        OT_DistanceObservationPrecision,
        OT_AngleObservationAccuracy,
        OT_DistanceObservationAccuracy,
        OT_TiltObservation,
        OT_TimeObservation,
        OT_FieldCalibrationStatus
    } ;

    public enum TargetAimingParameterTypeProxy
    {
        TAPT_LostTargetFollowTime,
        TAPT_KnobSpeed
    } ;

    /// <summary>
    /// The TM_ prefix also starts the TrackingModeProxy members, but C# scopes enum members to
    /// their type, so TargetModeProxy.TM_Prism and TrackingModeProxy.TM_Normal do not clash even
    /// though both are 0.
    /// </summary>
    public enum TargetModeProxy
    {
        TM_Prism,
        TM_Cateye,
        TM_Foil
    } ;

    /// <summary>
    /// TS_ is shared with TiltStateProxy and TurningStateProxy, and names are unique only within
    /// each type, so TS_Unlocked here is 1, just as TS_OutOfRange is 1 in TiltStateProxy.
    /// </summary>
    public enum TargetStateProxy
    {
        TS_Locked,
        TS_Unlocked
    } ;

    /// <summary>
    /// This is the largest enum in the file, with 25 members running from TT_DirectReflex at 0 to
    /// TT_BrimetoMultiTrackMachineControlSwitchToTarget at 24.
    /// </summary>
    public enum TargetTypeProxy
    {
        TT_DirectReflex,
        TT_DirectReflexHighPowerLaser,
        TT_DirectReflexAdvanced,
        TT_Prism,
        TT_PrismId,
        TT_PrismAdvanced,
        TT_Brimeto360,
        TT_Brimeto360Passive,
        TT_BrimetoMultiTrack,
        TT_BrimetoMultiTrackPassive,
        TT_BrimetoMultiTrackMachineControl,
        TT_PrismFinelock,
        TT_PrismFinelockLongRange,
        TT_PrismLongRange,
        TT_GreenHighPowerLaser,
        TT_BrimetoActiveTrack360,
        TT_PrismWithSize,
        TT_ReflectiveFoilSticker,
        TT_CateyeSticker,
        TT_Prism360Degree,
        TT_Cateye360Degree,
        TT_LaserPointerAdvanced,
        TT_InstrumentTarget,
        TT_ImitationTarget,
        TT_BrimetoMultiTrackMachineControlSwitchToTarget
    } ;

    public enum TiltStateProxy
    {
        TS_Ok,
        TS_OutOfRange,
        TS_Unknown,
        TS_NeedsCalibration,
        TS_NeedsCheck
    } ;

    public enum TrackingModeProxy
    {
        TM_Normal,
        TM_TenHz,
        TM_TwentyHz
    } ;

    /// <summary>
    /// TurningStateProxy further down has the same four-step shape, so matching positions share
    /// values; for example, OTS_Stopping and TS_Stopping are both 2.
    /// </summary>
    public enum TrackingStateProxy
    {
        OTS_Starting,
        OTS_Tracking,
        OTS_Stopping,
        OTS_NotTracking
    } ;

    public enum TrackLightStateProxy
    {
        TLS_On,
        TLS_Off
    } ;

    public enum Brimeto360CheckIdModeProxy
    {
        TCID_Search,
        TCID_SearchAndMeasure,
        TCID_Always
    } ;

    public enum BrimetoMultiTrackCheckIdModeProxy
    {
        TMTCIM_Active,
        TMTCIM_SemiActive
    } ;

    public enum TurnToFeatureTypeProxy
    {
        TTFT_Speed,
        TTFT_DualSpeed,
        TTFT_ServoFocus
    } ;

    public enum TurnToParameterTypeProxy
    {
        TTPT_Angle,
        TTPT_HorizontalAngle,
        TTPT_VerticalAngle
    } ;

    public enum TurnToStateProxy
    {
        TTS_Turning,
        TTS_NotTurning
    } ;

    public enum TurningStateProxy
    {
        TS_Starting,
        TS_Turning,
        TS_Stopping,
        TS_NotTurning
    } ;

    /// <summary>
    /// WM_Manual is 0, so it is the value of an unassigned WorkingModeProxy field. Likewise every
    /// enum here defaults to its first member.
    /// </summary>
    public enum WorkingModeProxy
    {
        WM_Manual,
        WM_Searchlock,
        WM_Autolock
    } ;
}
