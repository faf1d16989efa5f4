/*
 * Declares the integer-valued enumerations that describe GNSS receiver settings and states on the
 * managed side of the proxy. They cover navigation and motion modes, radio and modem settings,
 * correction data sources and formats, observation and logging categories, and solution and error
 * statuses. There are no methods: each member's number is its meaning whenever a value is cast to
 * or from an int. Most members have explicit values, and one enum lets three members take the next
 * numbers implicitly. Some enums add a second name for an existing number or extra names on new
 * numbers, and several start at 1 or skip numbers.
 */
using Brimeto.Brasatec.DriverProxy.Gnss.Bridge;

namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper
{
    #region Enums that are shared with the Proxy library.
    /// <summary>
    /// These enums must keep the same numeric values as the native layer, because the values cross
    /// that boundary as integers. Renumbering or reordering a member changes what the other side
    /// receives.
    /// </summary>
    public enum InertialNavigationModeProxy
    {
        /// <summary>
        /// INM_Off is 0, so an unset field or default(InertialNavigationModeProxy) reads as off.
        /// </summary>
        INM_Off = 0,
        INM_SurveyPole = 1,
        INM_OffRoadVehicle = 2
    }

    /// <summary>
    /// MSS_Ok is the zero and default value, and the three non-OK states are numbered 1 to 3.
    /// </summary>
    public enum MotionSensorStateProxy
    {
        MSS_Ok = 0,
        MSS_NeedsCalibration = 1,
        MSS_CalibrationExpired = 2,
        MSS_SensorError = 3
    }

    /// <summary>
    /// Seven protocols are numbered 0 to 6 in declaration order, and RP_TrimTalk450S (0) is the
    /// default. RP_TT450S_HW (3) is a separate number from it, so the two are distinct values and
    /// not aliases.
    /// </summary>
    public enum RadioProtocolTypeProxy
    {
        RP_TrimTalk450S = 0,
        RP_TrimMark3 = 1,
        RP_TrimMark2 = 2,
        RP_TT450S_HW = 3,
        RP_Transparent = 4,
        RP_TransparentFST = 5,
        RP_Satel = 6
    }

    /// <summary>
    /// Sensitivity runs from RS_High at 0 to RS_Off at 3, so the default value is high sensitivity,
    /// not off.
    /// </summary>
    public enum RadioSensitivityModeProxy
    {
        RS_High = 0,
        RS_Medium = 1,
        RS_Low = 2,
        RS_Off = 3
    }

    /// <summary>
    /// The members run in order from 0 to 15. A status reported by the native layer outside this
    /// range has no named member.
    /// </summary>
    public enum GPRSNtripStartStatusProxy
    {
        GPRSNTRIP_Prepare = 0,
        GPRSNTRIP_CheckPPP = 1,
        GPRSNTRIP_InitPPP = 2,
        GPRSNTRIP_CheckPin = 3,
        GPRSNTRIP_StartPPP = 4,
        GPRSNTRIP_PPPRunning = 5,
        GPRSNTRIP_InitNTRIP = 6,
        GPRSNTRIP_StartNTRIP = 7,
        GPRSNTRIP_WaitCorrectiondata = 8,
        GPRSNTRIP_NTRIPRunning = 9,
        GPRSNTRIP_GetSourceTable = 10,
        GPRSNTRIP_GetSourceTableCount = 11,
        GPRSNTRIP_StartRTXViaIP = 12,
        GPRSNTRIP_RTXViaIPRunning = 13,
		/// <summary>
		/// The RTX via satellite pair at 14 and 15 follows the RTX via IP pair at 12 and 13, each
		/// as a start value followed by its running value.
		/// </summary>
		GPRSNTRIP_StartRTXViaSatellite = 14,
		GPRSNTRIP_RTXViaSatelliteRunning = 15
    }

    /// <summary>
    /// Seven dial states are numbered 0 to 6, and the default 0 is GSMModem_Prepare.
    /// </summary>
    public enum GSMModemDialStatusProxy
    {
        GSMModem_Prepare = 0,
        GSMModem_Init = 1,
        GSMModem_CheckPin = 2,
        GSMModem_CheckNetWork = 3,
        GSMModem_Dialing = 4,
        GSMModem_HangingUp = 5,
        GSMModem_Connected = 6
    }

    /// <summary>
    /// RTXDataStream_RTXAUTO is 0 and therefore the default, and the three specific streams take 1
    /// to 3.
    /// </summary>
    public enum RTXDataStreamProxy
    {
        RTXDataStream_RTXAUTO = 0,
        RTXDataStream_RTXIP = 1,
        RTXDataStream_RTXEU = 2,
        RTXDataStream_RTXNA = 3
    }

    /// <summary>
    /// States are numbered 0 to 3 with RIS_NotInitializable as the default. Initialized (3) is the
    /// highest value.
    /// </summary>
    public enum RTXInitializationStateProxy
    {
        RIS_NotInitializable = 0,
        RIS_Initializable = 1,
        RIS_Initializing = 2,
        RIS_Initialized = 3
    }

    /// <summary>
    /// Numbering starts at 1 and there is no member for 0, so default(RTXPositionTypeProxy) is not
    /// a named value.
    /// </summary>
    public enum RTXPositionTypeProxy
    {
        PT_CenterPointFastInit = 1,
        PT_CenterPoint = 2,
        PT_RangePoint = 3,
        PT_FieldPoint = 4,
        PT_ViewPoint = 5
    }



    /// <summary>
    /// The original ports are 0 to 5, and the bridge spellings continue at 6 to 11 rather than
    /// reusing those numbers. So COM1 (6) and Nmea_SerialOne (0) are distinct values, not aliases.
    /// </summary>
    public enum NmeaDevicePortProxy
    {
        Nmea_SerialOne = 0,
        Nmea_SerialTwo = 1,
        Nmea_BluetoothOne = 2,
        Nmea_BluetoothTwo = 3,
        Nmea_BluetoothThree = 4,
        Nmea_Controller = 5,

        // Further spellings the bridge code uses.
        COM1 = 6,
        /// <summary>
        /// COM2 (7) and its Bluetooth variants 8 to 11 are separate consecutive values. The enum
        /// has no Flags attribute, so they do not combine with COM2 bitwise.
        /// </summary>
        COM2 = 7,
        COM2_BluetoothA2DP = 8,
        COM2_BluetoothAVRCP = 9,
        COM2_BluetoothHFP = 10,
        COM2_BluetoothSPP = 11
    }

    /// <summary>
    /// These ordinals are codes and not rates. For example, a value of 5 means one hertz, not five.
    /// </summary>
    public enum OutputRateProxy
    {
        /// <summary>
        /// OutputRate_Off is 0 and the default. From 1 upward the interval grows: 1 is twenty hertz
        /// and 13 is ten minutes, so a higher code means less frequent output.
        /// </summary>
        OutputRate_Off = 0,
        OutputRate_TwentyHz = 1,
        OutputRate_TenHz = 2,
        OutputRate_FiveHz = 3,
        OutputRate_TwoHz = 4,
        OutputRate_OneHz = 5,
        OutputRate_TwoSeconds = 6,
        OutputRate_FiveSeconds = 7,
        OutputRate_TenSeconds = 8,
        OutputRate_FifteenSeconds = 9,
        OutputRate_ThirtySeconds = 10,
        OutputRate_SixtySeconds = 11,
        OutputRate_FiveMinutes = 12,
        OutputRate_TenMinutes = 13
    }

    /// <summary>
    /// Three parity settings are numbered 0 to 2, with Parity_None as the default value.
    /// </summary>
    public enum ParityProxy
    {
        Parity_None = 0,
        Parity_Odd = 1,
        Parity_Even = 2,
    }

    /// <summary>
    /// RS_WGS84 is 0 and so the default. The RS_ prefix is shared with RadioSensitivityModeProxy,
    /// but these are separate types, so their members convert only through a cast.
    /// </summary>
    public enum ReferenceSystemProxy
    {
        RS_WGS84 = 0,
        RS_ITRF2008 = 1
    }

    /// <summary>
    /// RDCT_DatumUnknown is the last number, 4, rather than 0, so the default value is
    /// RDCT_ApproxSevenparam, not unknown.
    /// </summary>
    public enum RtcmDatumCalculationTypeProxy
    {
        RDCT_ApproxSevenparam = 0,
        RDCT_ExactSevenparam = 1,
        RDCT_AbridgedMolo = 2,
        RDCT_BadekasMolo = 3,
        RDCT_DatumUnknown = 4
    }

    /// <summary>
    /// RHIT_UnknownGeoid is 3, so the default 0 is RHIT_Geometric rather than unknown.
    /// </summary>
    public enum RtcmHeightIndicationTypeProxy
    {
        RHIT_Geometric = 0,
        RHIT_LocalPhysical = 1,
        RHIT_WGS84Physical = 2,
        RHIT_UnknownGeoid = 3
    }

    /// <summary>
    /// RTKFeatureType_PPP_Service is 2 here while CorrectionDataSourceType_PPP_Service is 13, so a
    /// cast between the two enums does not carry that meaning across.
    /// </summary>
    public enum RTKFeatureTypeProxy
    {
        RTKFeatureType_XFill = 0,
        RTKFeatureType_UserIdentification = 1,
        RTKFeatureType_PPP_Service = 2,
    }

    public enum RTKProgressStatusProxy
    {
        RTKProgressStatus_RtkAvailable = 0,
        RTKProgressStatus_RtxAvailable = 1
    }

    /// <summary>
    /// MinElevation (0) is the default, and the Track members take 1 to 9. The numbers do not line
    /// up with SatelliteTypeProxy: there, GPS is 0 and GLONASS is 2, against TrackGPS at 7 and
    /// TrackGLONASS at 1 here.
    /// </summary>
    public enum SatelliteMaskParameterTypeProxy
    {
        MinElevation = 0,
        TrackGLONASS = 1,
        TrackGalileo = 2,
        TrackBeiDou = 3,
        TrackQZSS = 4,
        TrackL2C = 5,
        TrackL5 = 6,
        TrackGPS = 7,
        TrackSBAS = 8,
        TrackIRNSS = 9
    }

    /// <summary>
    /// Session types are numbered 0 to 6, with the two OnController variants at 5 and 6 after
    /// SurveyLogSessionType_Continue.
    /// </summary>
    public enum SurveyLogSessionTypeProxy
    {
        SurveyLogSessionType_StaticSingle = 0,
        SurveyLogSessionType_ScheduledStaticSingle = 1,
        SurveyLogSessionType_FastStatic = 2,
        SurveyLogSessionType_Check = 3,
        SurveyLogSessionType_Continue = 4,
        SurveyLogSessionType_StaticSingleOnController = 5,
        SurveyLogSessionType_FastStaticOnController = 6,
    }

    /// <summary>
    /// SurveyMode_NoSurvey is 0 and the default, and the three active modes are 1 to 3.
    /// </summary>
    public enum SurveyModeProxy
    {
        SurveyMode_NoSurvey = 0,
        SurveyMode_Auto = 1,
        SurveyMode_Manual = 2,
        SurveyMode_Scheduled = 3
    }

    /// <summary>
    /// SurveyMotionState_Undefined is 5, the last value, so the default 0 is Roving rather than
    /// undefined.
    /// </summary>
    public enum SurveyMotionStateProxy
    {
        SurveyMotionState_Roving = 0,
        SurveyMotionState_Static = 1,
        SurveyMotionState_ForceRoving = 2,
        SurveyMotionState_FastStatic = 3,
        SurveyMotionState_StaticKBI = 4,
        SurveyMotionState_Undefined = 5,
    }

    /// <summary>
    /// The default 0 is SurveyState_NotRunning, and SurveyState_LinkDown has the highest number, 4.
    /// </summary>
    public enum SurveyStateProxy
    {
        SurveyState_NotRunning = 0,
        SurveyState_Starting = 1,
        SurveyState_Running = 2,
        SurveyState_Ending = 3,
        SurveyState_LinkDown = 4
    }

    /// <summary>
    /// SurveyType_NoSurvey is 0 as SurveyMode_NoSurvey is, so both enums default to no survey.
    /// Their other numbers name different things: 1 is Static here and Auto in SurveyModeProxy.
    /// </summary>
    public enum SurveyTypeProxy
    {
        SurveyType_NoSurvey = 0,
        SurveyType_Static = 1,
        SurveyType_FastStatic = 2,
        SurveyType_ContKinematic = 3,
    }

    /// <summary>
    /// The numeric order here is the opposite of the order in which AntennaTypeMap adds entries.
    /// The mapping pairs entries by name, so that order does not matter.
    /// </summary>
    public enum AntennaTypeProxy
    {
        Internal = 0,
        External = 1
    }

    /// <summary>
    /// RTCM32 sits at 10, after the CMR group, rather than next to RTCM30 at 3. So numeric order is
    /// not version order.
    /// </summary>
    public enum CorrectionDataFormatProxy
    {
        CorrectionDataFormat_RTCM21 = 0,
        CorrectionDataFormat_RTCM22 = 1,
        CorrectionDataFormat_RTCM23 = 2,
        CorrectionDataFormat_RTCM30 = 3,
        CorrectionDataFormat_RTCMVRS = 4,
        CorrectionDataFormat_RTCMFKP = 5,
        CorrectionDataFormat_CMR = 6,
        CorrectionDataFormat_CMRPLUS = 7,
        CorrectionDataFormat_CMRX = 8,
        CorrectionDataFormat_CMRVRS = 9,
        CorrectionDataFormat_RTCM32 = 10,
        CorrectionDataFormat_ATOM_STANDARD = 11,
        CorrectionDataFormat_ATOM_COMPACT = 12,
        CorrectionDataFormat_ATOM_SCOMPACT = 13,
        CorrectionDataFormat_CMRXVRS = 14,

        // Further spellings the bridge code uses.
        CorrectionDataFormat_Ascii = 15,
        /// <summary>
        /// Ascii (15) and Binary (16) are new numbers, not aliases of any earlier format, and
        /// Binary is the highest member.
        /// </summary>
        CorrectionDataFormat_Binary = 16
    }

    /// <summary>
    /// Source types run 0 to 14, and the default 0 is NTRIP. RTXViaSatellite (7) and RTXViaIP (11)
    /// are separate values.
    /// </summary>
    public enum CorrectionDataSourceTypeProxy
    {
        CorrectionDataSourceType_NTRIP = 0,
        CorrectionDataSourceType_GSMInternal = 1,
        CorrectionDataSourceType_GSM = 2,
        CorrectionDataSourceType_RadioRover = 3,
        CorrectionDataSourceType_RadioBase = 4,
        CorrectionDataSourceType_BluetoothRover = 5,
        CorrectionDataSourceType_BluetoothBase = 6,
        CorrectionDataSourceType_RTXViaSatellite = 7,
        CorrectionDataSourceType_NTRIPWithVRSPosition = 8,
        /// <summary>
        /// These three members have no explicit value and take the next numbers after 8, which are
        /// 9, 10 and 11. That matches the explicit 12 below. Inserting a member before them would
        /// shift their values and collide with 12.
        /// </summary>
        CorrectionDataSourceType_DirectIP,
        CorrectionDataSourceType_DirectIPBase,
        CorrectionDataSourceType_RTXViaIP,
        CorrectionDataSourceType_BrimetoHub = 12,
        CorrectionDataSourceType_PPP_Service = 13,
        CorrectionDataSourceType_ExternalCorrectionData = 14
        
    }

    /// <summary>
    /// Observation kinds run 0 to 27. OT_Coordinates is a second name for 0, so ToString or
    /// Enum.GetName on 0 may return either name, and a switch cannot use both as case labels.
    /// </summary>
    public enum GNSSObservationTypeProxy
    {
        OT_Coordinate = 0,
        OT_SolutionType = 1,
        OT_RMS = 2,
        OT_Precision = 3,
        OT_Satellites = 4,
        OT_DilutionOfPrecision = 5,
        OT_Epoch = 6,
        OT_GPSTime = 7,
        OT_CorrectionAge = 8,
        OT_RTKStatus = 9,
        OT_ReferenceSystem = 10,
        OT_ExtendedDilutionOfPrecision = 11,
        OT_GNSSTilt = 12,
        OT_GroundCoordinate = 13,
        OT_GroundPrecision = 14,
        OT_TiltPrecision = 15,
        OT_MagneticDisturbance = 16,
        OT_Velocity = 17,
        OT_VCV = 18,
        OT_RatioAtInitialization = 19,
        OT_PositionSigma = 20,
        OT_RTXPositionType = 21,
        OT_RTXVelocity = 22,
        OT_GeoidUndulation = 23,
        OT_IMUAlignmentStatus = 24,
        OT_MotionState = 25,
		OT_ReferenceSource = 26,
        OT_RTKProgressStatus = 27,

        // Further spellings the bridge code uses.
        OT_Coordinates = OT_Coordinate
    }

    /// <summary>
    /// IMUAS_NotAvailable is 0 and the default, and the other three statuses run 1 to 3.
    /// </summary>
    public enum IMUAlignmentStatusProxy
    {
        IMUAS_NotAvailable = 0,
        IMUAS_Unaligned = 1,
        IMUAS_Coarse = 2,
        IMUAS_Fine = 3
    }

    /// <summary>
    /// Link kinds run 0 to 10, and LinkParameterType_RTXSatellite (8) and
    /// LinkParameterType_Satellite (9) are distinct values.
    /// </summary>
    public enum LinkParameterTypeProxy
    {
        LinkParameterType_InternalInternet = 0,
        LinkParameterType_ControllerInternet = 1,
        LinkParameterType_InternalModem = 2,
        LinkParameterType_ControllerModem = 3,
        LinkParameterType_BluetoothModem = 4,
        LinkParameterType_InternalRadio = 5,
        LinkParameterType_ExternalRadio = 6,
        LinkParameterType_InternalBluetooth = 7,
        LinkParameterType_RTXSatellite = 8,
        LinkParameterType_Satellite = 9,
        LinkParameterType_ExternalCorrectionData = 10,
    }

    /// <summary>
    /// LogActivityState_Active is 0, so the default value means active, not inactive.
    /// </summary>
    public enum LogActivityStateProxy
    {
        LogActivityState_Active = 0,
        LogActivityState_Inactive = 1
    }

    /// <summary>
    /// Ten parameter kinds are numbered 0 to 9, with LogParameterType_LogFile as the default.
    /// </summary>
    public enum LogParameterTypeProxy
    {
        LogParameterType_LogFile = 0,
        LogParameterType_LogDuration = 1,
        LogParameterType_LogAntennaHeight = 2,
        LogParameterType_LogPointName = 3,
        LogParameterType_LogPointCode = 4,
        LogParameterType_LogInterval = 5,
        LogParameterType_LogStartTime = 6,
        LogParameterType_LogFastStaticTime = 7,
        LogParameterType_LogDiagnostic = 8,
        LogParameterType_PostProcessingAssessment = 9,
    }

    /// <summary>
    /// Several members share names with other enums, but their numbers are their own. For example,
    /// LogInfo_SurveyMode is 6, while SurveyModeProxy has no member numbered 6.
    /// </summary>
    public enum LoggingInfoTypeProxy
    {
        LogInfo_LogState = 0,
        LogInfo_LoggingTime = 1,
        LogInfo_LogTimeToGo = 2,
        LogInfo_LogStartTime = 3,
        LogInfo_LogFileInfo = 4,
        LogInfo_SurveyMotionState = 5,
        LogInfo_SurveyMode = 6,
        LogInfo_SessionState = 7,
        LogInfo_SurveyType = 8,
        LogInfo_AvailableMemory = 9,
        LogInfo_LoggingTimeFastStatic = 10,
        LogInfo_SessionName = 11,
        LogInfo_PointName = 12,
        LogInfo_AntennaHeight = 13,
        LogInfo_ElevationMask = 14,
        LogInfo_StaticEpochs = 15,
        LogInfo_EpochInterval = 16,
        LogInfo_Antenna = 17,
        LogInfo_PostProcessingAssessment = 18,
        LogInfo_AchievedBaselineLength = 19
    }

    /// <summary>
    /// The numbered members are paired with public methods only through MeasurementMethodMap. For
    /// example, Method5 is the base reference point.
    /// </summary>
    public enum MeasurementMethodProxy
    {
        /// <summary>
        /// MeasurementMethod_AntennaPhaseCenter is 0 and the default, and Method1 to Method10 take
        /// the numbers 1 to 10.
        /// </summary>
        MeasurementMethod_AntennaPhaseCenter = 0,
        Method1 = 1,
        Method2 = 2,
        Method3 = 3,
        Method4 = 4,
        Method5 = 5,
        Method6 = 6,
        Method7 = 7,
        Method8 = 8,
        Method9 = 9,
        Method10 = 10
    }

    /// <summary>
    /// MS_Roving is 0 and the default. This is a separate type from SurveyMotionStateProxy, where 2
    /// is ForceRoving rather than PoleTipStatic.
    /// </summary>
    public enum MotionStateProxy
    {
        MS_Roving = 0,
        MS_Static = 1,
        MS_PoleTipStatic = 2
    }

    /// <summary>
    /// Numbering starts at 1, so 0 is not a named rate. Each value is an index, not a frequency;
    /// for example, 3 means ten hertz.
    /// </summary>
    public enum PositionRateProxy
    {
        PositionRate_OneHz = 1,
        PositionRate_FiveHz = 2,
        PositionRate_TenHz = 3,
        PositionRate_TwentyHz = 4,
        PositionRate_FiftyHz = 5
    }

    public enum PositioningParameterTypeProxy
    {
        PPT_MotionState = 0,
        PPT_PositionRate = 1
    }

    /// <summary>
    /// Error statuses run 0 to 16. RTKES_RadioLinkDown is 0, so it is also what an unset field of
    /// this type reads as.
    /// </summary>
    public enum RTKErrorStatusProxy
    {
        RTKES_RadioLinkDown = 0,
        RTKES_DataNotSynced = 1,
        RTKES_NoBaseStation = 2,
        RTKES_LowRefStationSVSignalStrength = 3,
        RTKES_LowRoverSVSignalStrength = 4,
        RTKES_WaitingForL2BaseData = 5,
        RTKES_WaitingForL2SVsAtRover = 6,
        RTKES_RMSExceedsLimit = 7,
        RTKES_PDOPExceedsMask = 8,
        RTKES_RTKUnableToInitialize = 9,
        RTKES_LessThan5SVs = 10,
        RTKES_InsufficientAveraging = 11,
        RTKES_InsufficientL2Measurement = 12,
        RTKES_NewBaseStationDetectedWait = 13,
        RTKES_NoRTXOffshore = 14,
        RTKES_ImuError = 15,
        RTKES_ImuExcessiveBias = 16,
    }

    /// <summary>
    /// GPS is 0 and the default. The numbers differ from SatelliteMaskParameterTypeProxy: GALILEO
    /// is 4 here, while TrackGalileo is 2 there.
    /// </summary>
    public enum SatelliteTypeProxy
    {
        GPS = 0,
        SBAS = 1,
        GLONASS = 2,
        OMNISTAR = 3,
        GALILEO = 4,
        BEIDOU = 5,
        QZSS = 6, 
        IRNSS = 7
    }

    /// <summary>
    /// SessionState_Undefined is 0, so an unset field reads as undefined, and the other states are
    /// 1 to 3.
    /// </summary>
    public enum SessionStateProxy
    {
        SessionState_Undefined = 0,
        SessionState_Waiting = 1,
        SessionState_Active = 2,
        SessionState_Ready = 3
    }

    /// <summary>
    /// The values are not contiguous: 7 and 8 are unused, and there is no member for 0. Any native
    /// value in those gaps has no named member.
    /// </summary>
    public enum SolutionTypeProxy
    {
        ST_Autonomous = 1,
        ST_SBAS = 2,
        ST_Differential = 3,
        ST_RTKFloat = 4,
        ST_RTKFixed = 5,
        ST_HDRTK = 6,
        /// <summary>
        /// Numbering resumes at 9 after ST_HDRTK at 6. A cast from 7 or 8 still succeeds, but
        /// Enum.IsDefined returns false for the result.
        /// </summary>
        ST_XFill = 9,
        ST_RTX = 10,
        ST_XFillRTX = 11,
        ST_RTXCode = 12
    }
    #endregion
}
