using System;

namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper
{
    /// <summary>
    /// Enumeration for different calibration requirements.
    /// </summary>
    public enum CalibrationRequirementTypeProxy
    {
        /// <summary>
        /// The calibration requirement for vertical angle.
        /// </summary>
        CalibrationRequirement_VertialAngle = 0,
        /// <summary>
        /// The calibration requirement for slope distance.
        /// </summary>
        CalibrationRequirement_SlopeDistance = 1,

        // Further spellings the bridge code uses.
        SlopeDistance = CalibrationRequirement_SlopeDistance,
        VerticalAngle = CalibrationRequirement_VertialAngle
    }

    /// <summary>
    /// Enumerates the different calibration result types.
    /// </summary>
    public enum CalibrationResultTypeProxy
    {
        /// <summary>
        /// The result of the horizontal offset of the lens in the spotting scope (collimation error).
        /// </summary>
        CRT_CollimationError = 0,

        /// <summary>
        /// The result of trunnion axis error.
        /// </summary>
        CRT_TrunnionAxisError = 1,

        /// <summary>
        /// Green high power laser collimation error value.
        /// </summary>
        CRT_GreenHighPowerLaserCollimationError = 2,

        /// <summary>
        /// IMU rotation alignment centering value.
        /// </summary>
        CRT_ImuCenteringAlignmentError = 3,

        /// <summary>
        /// Auto focus offset value.
        /// </summary>
        CRT_AutoFocusOffset = 4,

        // Further spellings the bridge code uses.
        TotalstationCollimationError = CRT_CollimationError,
        TotalstationGHPLCollimationError = CRT_GreenHighPowerLaserCollimationError,
        TotalstationTrunnionAxisError = CRT_TrunnionAxisError
    }

    /// <summary>
    /// Enumeration for current state of the calibration process.
    /// </summary>
    public enum CalibrationStateProxy
    {
        /// <summary>
        /// There is no calibration in progress.
        /// </summary>
        CS_Idle = 0,

        /// <summary>
        /// The calibration is in the preparation phase. This may consist of the internal preparation and the external preparation (e.g. placing the target). During this time the device might turn one to the target if it has not already detected the target. 
        /// </summary>
        CS_Prepare = 1,

        /// <summary>
        /// The system is waiting for a confirmation by the user.
        /// </summary>
        CS_WaitForConfirm = 2,

        /// <summary>
        /// Calibration was canceled.
        /// </summary>
        CS_Canceled = 3,

        /// <summary>
        /// Calibration running
        /// </summary>
        CS_Running = 4,

        /// <summary>
        /// The calibration is complete. Results are availible. 
        /// </summary>
        CS_Complete = 5
    }

    /// <summary>
    /// Enumeration for current state of the calibration step.
    /// </summary>
    public enum CalibrationStepTypeProxy
    {
        /// <summary>
        /// The step is manual. Manual actions have to be done by the user until the confirm method is called. Cancel might be possible.
        /// </summary>
        CST_Manual = 0,

        /// <summary>
        /// The step is automatic. The device might prepare an automatic action. During such an action the next calibrate method call has no effect. 
        /// </summary>
        CST_Automatic = 1,

        /// <summary>
        /// The step is a result. The returned string contains the result as specified vor each calibration type.
        /// </summary>
        CST_Result = 2,

        // Further spellings the bridge code uses.
        tsGreenLaserCalibrationStep = 3
    }

    /// <summary>
    /// Enumeration for CalibrationType.
    /// </summary>
    public enum CalibrationTypeProxy
    {
        /// <summary>
        /// Compensator calibration (used to detect and correct a bias)
        /// </summary>
        CT_CompensatorCalibration = 0,

        /// <summary>
        /// Bubble calibration (used to detect, correct and persist a bias as a user defined calibration).
        /// </summary>
        CT_AutolockCalibration = 1,

        /// <summary>
        /// Automatic first order bubble calibration (used to detect, correct and persist a bias as a user defined calibration).
        /// </summary>
        CT_AutolockAutomaticCalibration = 2,

        /// <summary>
        /// Resets any existing first order bubble calibration.
        /// </summary>
        CT_AutolockAutomaticCalibrationReset = 3,

        /// <summary>
        /// Collimation error calibration (used for laser plumb bob to detect collimation error).
        /// </summary>
        CT_CollimationErrorCalibration = 4,

        /// <summary>
        /// Trunnion axis error calibration (if collimation is already known and applied)
        /// </summary>
        CT_TrunnionAxisErrorCalibration = 5,

        /// <summary>
        /// Collimation and trunnion axis error calibration (simultanious determination of both collimation and trunnion axis error). 
        /// </summary>
        CT_CollimationAndTrunnionAxisErrorCalibration = 6,

        /// <summary>
        /// Green high power laser calibration (used to detect the green laser offset from the instrument center.)
        /// </summary>
        CT_GreenHighPowerLaserCalibration = 7,

        /// <summary>
        /// Inclination sensor calibration (used to bring the inclination sensor calibration from &amp;quot;in work&amp;quot; status).
        /// </summary>
        CT_TiltSensorCalibration = 8,

        /// <summary>
        /// Magnetometer calibration (used to detect instrument based perturbation of magnetometer).
        /// </summary>
        CT_MagnetometerCalibration = 9,

        /// <summary>
        /// Magnetometer alignment (used to align the magnetometer with the horicontal angle).
        /// </summary>
        CT_MagnetometerAllignment = 10,

        /// <summary>
        /// IMU bias calibration (used to detect, correct and persist the bias).
        /// </summary>
        CT_BiasCalibration = 11,

        /// <summary>
        /// Mechanical calibration (Eagle calibration mode) (this calibration type collectively destreses the mechanical parts of the instrument).
        /// </summary>
        CT_MechanicalMisalignmentCalibration = 12,

        /// <summary>
        /// Resets any existing mechanical calibration to factory defaults.
        /// </summary>
        CT_MechanicalMisalignmentCalibrationReset = 13,

        /// <summary>
        /// Full automatic field calibration.
        /// </summary>
        CT_FieldCalibrationAutomatic = 14,

        /// <summary>
        /// Autofocus calibration
        /// </summary>
        CT_AutoFocusCalibration = 15,

        /// <summary>
        /// Automatic camera calibration.
        /// </summary>
        CT_CameraCalibrationAutomatic = 16,

        /// <summary>
        /// Resets any existing camera calibration to factory defaults.
        /// </summary>
        CT_CameraCalibrationAutomaticReset = 17,

        /// <summary>
        /// Laser calibration
        /// </summary>
        CT_LaserCalibration = 18,

        /// <summary>
        /// Laser Focus calibration
        /// </summary>
        CT_LaserFocusCalibration = 19,

        /// <summary>
        /// No calibration.
        /// </summary>
        CT_None = 20,

        // Further spellings the bridge code uses.
        BiasCalibration = CT_BiasCalibration,
        MechanicalMisalignmentCalibration = CT_MechanicalMisalignmentCalibration,
        MechanicalMisalignmentCalibrationReset = CT_MechanicalMisalignmentCalibrationReset,
        totalStationAutoFocusCalibration = CT_AutoFocusCalibration,
        totalStationAutolockAutomaticCalibration = CT_AutolockAutomaticCalibration,
        totalStationAutolockCalibration = CT_AutolockCalibration,
        totalStationAutolockCalibrationReset = CT_AutolockAutomaticCalibrationReset,
        totalStationCollimationAndTrunnionAxisErrorCalibration = CT_CollimationAndTrunnionAxisErrorCalibration,
        totalStationCollimationErrorCalibration = CT_CollimationErrorCalibration,
        totalStationFieldCalibrationAutomatic = CT_FieldCalibrationAutomatic,
        totalStationGreenHighPowerLaserCalibration = CT_GreenHighPowerLaserCalibration,
        totalStationLaserCalibration = CT_LaserCalibration,
        totalStationLaserFocusCalibration = CT_LaserFocusCalibration,
        totalStationTiltCompensatorCalibration = CT_CompensatorCalibration,
        totalStationTrunnionAxisErrorCalibration = CT_TrunnionAxisErrorCalibration,
        visionCameraCalibrationAutomatic = CT_CameraCalibrationAutomatic,
        visionCameraCalibrationReset = CT_CameraCalibrationAutomaticReset
    }

    /// <summary>
    /// Enumeration for Channel.
    /// </summary>
    public enum ChannelProxy
    {
        /// <summary>
        /// Automatic channel selection.
        /// </summary>
        C_Automatic = 0,

        /// <summary>
        /// The automatic 24 GHz only.
        /// </summary>
        C_Automatic24GHzOnly = 1000,

        /// <summary>
        /// The automatic 5 GHz only.
        /// </summary>
        C_Automatic5GHzOnly = 2000,

        /// <summary>
        /// Channel 1.
        /// </summary>
        C_Channel1 = 1,

        /// <summary>
        /// Channel 2.
        /// </summary>
        C_Channel2 = 2,

        /// <summary>
        /// Channel 3.
        /// </summary>
        C_Channel3 = 3,

        /// <summary>
        /// Channel 4.
        /// </summary>
        C_Channel4 = 4,

        /// <summary>
        /// Channel 5.
        /// </summary>
        C_Channel5 = 5,

        /// <summary>
        /// Channel 6.
        /// </summary>
        C_Channel6 = 6,

        /// <summary>
        /// Channel 7.
        /// </summary>
        C_Channel7 = 7,

        /// <summary>
        /// Channel 8.
        /// </summary>
        C_Channel8 = 8,

        /// <summary>
        /// Channel 9.
        /// </summary>
        C_Channel9 = 9,

        /// <summary>
        /// Channel 10.
        /// </summary>
        C_Channel10 = 10,

        /// <summary>
        /// Channel 11.
        /// </summary>
        C_Channel11 = 11,

        /// <summary>
        /// Channel 36.
        /// </summary>
        C_Channel36 = 36,

        /// <summary>
        /// Channel 40.
        /// </summary>
        C_Channel40 = 40,

        /// <summary>
        /// Channel 44.
        /// </summary>
        C_Channel44 = 44,

        /// <summary>
        /// Channel 48.
        /// </summary>
        C_Channel48 = 48,

        /// <summary>
        /// Channel 52.
        /// </summary>
        C_Channel52 = 52,

        /// <summary>
        /// Channel 56.
        /// </summary>
        C_Channel56 = 56,

        /// <summary>
        /// Channel 60.
        /// </summary>
        C_Channel60 = 60,

        /// <summary>
        /// Channel 64.
        /// </summary>
        C_Channel64 = 64,

        /// <summary>
        /// Channel 100.
        /// </summary>
        C_Channel100 = 100,

        /// <summary>
        /// Channel 104.
        /// </summary>
        C_Channel104 = 104,

        /// <summary>
        /// Channel 108.
        /// </summary>
        C_Channel108 = 108,

        /// <summary>
        /// Channel 112.
        /// </summary>
        C_Channel112 = 112,

        /// <summary>
        /// Channel 116.
        /// </summary>
        C_Channel116 = 116,

        /// <summary>
        /// Channel 120.
        /// </summary>
        C_Channel120 = 120,

        /// <summary>
        /// Channel 124.
        /// </summary>
        C_Channel124 = 124,

        /// <summary>
        /// Channel 128.
        /// </summary>
        C_Channel128 = 128,

        /// <summary>
        /// Channel 132.
        /// </summary>
        C_Channel132 = 132,

        /// <summary>
        /// Channel 136.
        /// </summary>
        C_Channel136 = 136,

        /// <summary>
        /// Channel 140.
        /// </summary>
        C_Channel140 = 140,

        /// <summary>
        /// Channel 149.
        /// </summary>
        C_Channel149 = 149,

        /// <summary>
        /// Channel 153.
        /// </summary>
        C_Channel153 = 153,

        /// <summary>
        /// Channel 157.
        /// </summary>
        C_Channel157 = 157,

        /// <summary>
        /// Channel 161.
        /// </summary>
        C_Channel161 = 161,

        /// <summary>
        /// Channel 165.
        /// </summary>
        C_Channel165 = 165,

    }

    /// <summary>
    /// Enumeration for ConnectionParameterType.
    /// </summary>
    public enum ConnectionParameterTypeProxy
    {
        /// <summary>
        /// Bluetooth connection parameters.
        /// </summary>
        CPT_BluetoothSettings = 0,

        /// <summary>
        /// WiFi connection parameters.
        /// </summary>
        CPT_WifiSettings = 1,

        /// <summary>
        /// TCP/IP connection parameters. 
        /// </summary>
        CPT_TCPIPSettings = 2,

        /// <summary>
        /// Connection parameters for the radio module built into the instrument's GPS antenna.
        /// </summary>
        CPT_RadioSettings = 3,

        /// <summary>
        /// Serial connection parameters.
        /// </summary>
        CPT_SerialSettings = 4,

        /// <summary>
        /// USB connection parameters. 
        /// </summary>
        CPT_USBSettings = 5,

        /// <summary>
        /// PUK for connecting to a T-REX.
        /// </summary>
        CPT_PukSettings = 6,

        /// <summary>
        /// PIN for connecting to a T-REX.
        /// </summary>
        CPT_PinSettings = 7,

        /// <summary>
        /// The serial number of the instrument.
        /// </summary>
        CPT_SerialNumberSettings = 8,

        /// <summary>
        /// Diagnostic job.
        /// </summary>
        CPT_DiagnosticSettings = 9
    }

    /// <summary>
    /// Enumeration for ConnectionState to describe the current connection status of a sensor.
    /// </summary>
    public enum ConnectionStateProxy
    {
        /// <summary>
        /// Sensor connected and communication established.
        /// </summary>
        CS_CONNECTED = 0,

        /// <summary>
        /// Attempting to establish a connection.
        /// </summary>
        CS_CONNECTING = 1,

        /// <summary>
        /// Sensor is disconnected from the application.
        /// </summary>
        CS_DISCONNECTED = 2,

        /// <summary>
        /// Attempting to terminate the connection.
        /// </summary>
        CS_DISCONNECTING = 3,

        /// <summary>
        /// No active link. Communication failed (e.g. Bluetooth was switched off). Reconnection attempts are made until a reconnect is succesful or until a timeout occurs (IDL_CMD_NOLINK_TIMEOUT).
        /// </summary>
        CS_LINKDOWN = 4,

        /// <summary>
        /// No active link. Communication failed. Reconnect attemps are made until a reconnect is succesful.
        /// </summary>
        CS_LINKTEMPDOWN = 5,

        /// <summary>
        /// The connection was lost; reported to the application as link down.
        /// </summary>
        CS_CONNECTIONLOST = 6
    }

    /// <summary>
    /// Enumeration for ConnectionType.
    /// </summary>
    public enum ConnectionTypeProxy
    {
        /// <summary>
        /// Connection via Bluetooth.
        /// </summary>
        CT_BLUETOOTH = 0,

        /// <summary>
        /// Connection using Wi-Fi.
        /// </summary>
        CT_WIFI = 1,

        /// <summary>
        /// Connection using TCP/IP.
        /// </summary>
        CT_TCPIP = 2,

        /// <summary>
        /// Connection uses the radio module, which is built into the instrument's GPS antenna.
        /// </summary>
        CT_BLUETOOTHRADIO = 3,

        /// <summary>
        /// USB connection.
        /// </summary>
        CT_USB = 4,

        /// <summary>
        /// Serial connection via Rs232.
        /// </summary>
        CT_SERIAL = 5,

        /// <summary>
        /// The on board serial interface.
        /// </summary>
        CT_ONBOARD_SERIAL = 6,

        /// <summary>
        /// Reserved connection type, currently not used.
        /// </summary>
        CT_EMPOWER = 7,

        /// <summary>
        /// The radio.
        /// </summary>
        CT_RADIO = 8,

        /// <summary>
        /// Connection type used by the driver manager process to connect to the device drivers. Not used by applications.
        /// </summary>
        CT_INTERNAL = 9,

        /// <summary>
        /// USB connection used by the driver manager process to connect to the device drivers. Not used by applications.
        /// </summary>
        CT_INTERNAL_USB = 10,

        /// <summary>
        /// Serial connection used by the driver manager process to connect to the device drivers. Not used by applications.
        /// </summary>
        CT_INTERNAL_SERIAL = 11,

        /// <summary>
        /// Bluetooth socket connection used by the driver manager process to connect to the device drivers. Not used by applications.
        /// </summary>
        CT_INTERNAL_BLUETOOTHSOCKET = 12,

        /// <summary>
        /// TCP/IP connection used by the driver manager process to connect to the device drivers. Not used by applications.
        /// </summary>
        CT_INTERNAL_TCPIP = 13,

        /// <summary>
        /// Connection via built-in Bluetooth radio module used by the driver manager process to connect to the device drivers. Not used by applications.
        /// </summary>
        CT_INTERNAL_BLUETOOTHRADIO = 14,

        /// <summary>
        /// Connection via built-in radio module used by the driver manager process to connect to the device drivers. Not used by applications.
        /// </summary>
        CT_INTERNAL_RADIO = 15,

        /// <summary>
        /// Connection via default Bluetooth radio module used by the driver manager process to connect to the device drivers. Not used by applications.
        /// </summary>
        CT_INTERNAL_BLUETOOTHRADIOBASE = 16,

        /// <summary>
        /// Connection via default radio module used by the driver manager process to connect to the device drivers. Not used by applications.
        /// </summary>
        CT_INTERNAL_RADIOBASE = 17,

        /// <summary>
        /// TCP/IP connection via device server on the Android device used by the driver manager process to connect to the device drivers. Not used by applications.
        /// </summary>
        CT_INTERNAL_DEVICESERVER = 18,

        /// <summary>
        /// Serialized Java protocol -&gt;TCP -&gt; RS232. Used for communication with a number of instruments from Android devices.
        /// </summary>
        CT_INTERNAL_SERIALVIAIP = 19,

        /// <summary>
        /// The CT internal empower.
        /// </summary>
        CT_INTERNAL_EMPOWER = 20
    }

    /// <summary>
    /// The list of all possible correction value types.
    /// </summary>
    public enum CorrectionValueTypeProxy
    {
        /// <summary>
        /// The optical collimation.
        /// </summary>
        IT_OpticalCollimation = 0,

        /// <summary>
        /// The trunnion axis error.
        /// </summary>
        IT_TrunnionAxisError = 1,

        /// <summary>
        /// The optional tracker collimation.
        /// </summary>
        IT_TrackerCollimation = 2,

        /// <summary>
        /// The green high power laser collimation error value.
        /// </summary>
        IT_GreenHighPowerLaserCollimationError = 3,

        /// <summary>
        /// The optional inclination sensor offset.
        /// </summary>
        IT_TiltOffset = 4,

        /// <summary>
        /// The IMU Rotation Alignment Centering value.
        /// </summary>
        IT_ImuCenteringAlignmentError = 5,

        // Further spellings the bridge code uses.
        CVP_GreenHighPowerLaser = IT_GreenHighPowerLaserCollimationError,
        CVP_Optical = IT_OpticalCollimation,
        CVP_TiltOffset = IT_TiltOffset,
        CVP_Tracker = IT_TrackerCollimation,
        CVP_TrunnionAxisError = IT_TrunnionAxisError,
        ImuCenteringAlignmentError = IT_ImuCenteringAlignmentError
    }

    /// <summary>
    /// Country code formatted according to ISO-3166-1. Not all country codes are applicable to all drivers.
    /// </summary>
    public enum CountryCodeProxy
    {
        /// <summary>
        /// Members after this one take no explicit values, so each gets the previous value plus
        /// one. Inserting, removing or reordering an entry shifts the number of every later code.
        /// Any value stored or exchanged as an integer would then name a different country.
        /// </summary>
        CC_Unspecified = 0,
        /// <summary>
        /// The values are counted from here: CC_AF is 1, CC_AX is 2 and CC_AL is 3. The order
        /// follows the country names, not the two-letter codes, so new entries cannot simply be
        /// sorted in by code without renumbering.
        /// </summary>
        CC_AF,
        CC_AX,
        CC_AL,
        CC_DZ,
        CC_AS,
        CC_AD,
        CC_AO,
        CC_AI,
        CC_AQ,
        CC_AG,
        CC_AR,
        CC_AM,
        CC_AW,
        CC_AU,
        CC_AT,
        CC_AZ,
        CC_BS,
        CC_BH,
        CC_BD,
        CC_BB,
        CC_BY,
        CC_BE,
        CC_BZ,
        CC_BJ,
        CC_BM,
        CC_BT,
        CC_BO,
        CC_BQ,
        CC_BA,
        CC_BW,
        CC_BV,
        CC_BR,
        CC_IO,
        CC_BN,
        CC_BG,
        CC_BF,
        CC_BI,
        CC_CV,
        CC_KH,
        CC_CM,
        CC_CA,
        CC_KY,
        CC_CF,
        CC_TD,
        CC_CL,
        CC_CN,
        CC_CX,
        CC_CC,
        CC_CO,
        CC_KM,
        CC_CG,
        CC_CD,
        CC_CK,
        CC_CR,
        CC_CI,
        CC_HR,
        CC_CU,
        CC_CW,
        CC_CY,
        CC_CZ,
        CC_DK,
        CC_DJ,
        CC_DM,
        CC_DO,
        CC_EC,
        CC_EG,
        CC_SV,
        CC_GQ,
        CC_ER,
        CC_EE,
        CC_SZ,
        CC_ET,
        CC_FK,
        CC_FO,
        CC_FJ,
        CC_FI,
        CC_FR,
        CC_GF,
        CC_PF,
        CC_GA,
        CC_GM,
        CC_GE,
        CC_DE,
        CC_GH,
        CC_GI,
        CC_GR,
        CC_GL,
        CC_GD,
        CC_GP,
        CC_GU,
        CC_GT,
        CC_GG,
        CC_GN,
        CC_GW,
        CC_GY,
        CC_HT,
        CC_HM,
        CC_VA,
        CC_HN,
        CC_HK,
        CC_HU,
        CC_IS,
        CC_IN,
        CC_ID,
        CC_IR,
        CC_IQ,
        CC_IE,
        CC_IM,
        CC_IL,
        CC_IT,
        CC_JM,
        CC_JP,
        CC_JE,
        CC_JO,
        CC_KZ,
        CC_KE,
        CC_KI,
        CC_KP,
        CC_KR,
        CC_KW,
        CC_KG,
        CC_LA,
        CC_LV,
        CC_LB,
        CC_LS,
        CC_LR,
        CC_LY,
        CC_LI,
        CC_LT,
        CC_LU,
        CC_MO,
        CC_MG,
        CC_MW,
        CC_MY,
        CC_MV,
        CC_ML,
        CC_MT,
        CC_MH,
        CC_MQ,
        CC_MR,
        CC_MU,
        CC_YT,
        CC_MX,
        CC_FM,
        CC_MD,
        CC_MC,
        CC_MN,
        CC_ME,
        CC_MS,
        CC_MA,
        CC_MZ,
        CC_MM,
        CC_NA,
        CC_NR,
        CC_NP,
        CC_NL,
        CC_NC,
        CC_NZ,
        CC_NI,
        CC_NE,
        CC_NG,
        CC_NU,
        CC_NF,
        CC_MK,
        CC_MP,
        CC_NO,
        CC_OM,
        CC_PK,
        CC_PW,
        CC_PS,
        CC_PA,
        CC_PG,
        CC_PY,
        CC_PE,
        CC_PH,
        CC_PN,
        CC_PL,
        CC_PT,
        CC_PR,
        CC_QA,
        CC_RE,
        CC_RO,
        CC_RU,
        CC_RW,
        CC_BL,
        CC_SH,
        CC_KN,
        CC_LC,
        CC_MF,
        CC_PM,
        CC_VC,
        CC_WS,
        CC_SM,
        CC_ST,
        CC_SA,
        CC_SN,
        CC_RS,
        CC_SC,
        CC_SL,
        CC_SG,
        CC_SX,
        CC_SK,
        CC_SI,
        CC_SB,
        CC_SO,
        CC_ZA,
        CC_GS,
        CC_SS,
        CC_ES,
        CC_LK,
        CC_SD,
        CC_SR,
        CC_SJ,
        CC_SE,
        CC_CH,
        CC_SY,
        CC_TW,
        CC_TJ,
        CC_TZ,
        CC_TH,
        CC_TI,
        CC_TL,
        CC_TG,
        CC_TK,
        CC_TO,
        CC_TT,
        CC_TN,
        CC_TR,
        CC_TM,
        CC_TC,
        CC_TV,
        CC_UG,
        CC_UA,
        CC_AE,
        CC_GB,
        /// <summary>
        /// Worked position: this entry is 236 steps after CC_Unspecified, so CC_US has the value
        /// 236.
        /// </summary>
        CC_US,
        CC_UM,
        CC_UY,
        CC_UZ,
        CC_VU,
        CC_VE,
        CC_VN,
        CC_VG,
        CC_VI,
        CC_WF,
        CC_EH,
        CC_YE,
        CC_ZM,
        /// <summary>
        /// As the last implicit member, CC_ZW holds the highest value, 249. The enum spans 0 to
        /// 249, and anything above 249 is not a named code.
        /// </summary>
        CC_ZW
    }

    /// <summary>
    /// Instrument mode on disconnect.
    /// </summary>
    public enum DisconnectModeProxy
    {
        /// <summary>
        /// Do nothing after disconnect.
        /// </summary>
        DM_KeepRunning = 0,

        /// <summary>
        /// The restart the instrument after disconnect.
        /// </summary>
        DM_Restart = 1,

        /// <summary>
        /// The shut down the instrument after disconnect.
        /// </summary>
        DM_ShutDown = 2,

        /// <summary>
        /// The restart communication without power cycling the instrument (note: currently only supported for DiNi levels (TESYA &amp; NiVel160), where there will be ~2 second delay in receiving a response from SuppressAutostart command after restart communication and a ~25 second delay switching to loader mode before switching into safe mode after the SuppressAutostart command).
        /// </summary>
        DM_RestartCommunication = 3,
    }

    /// <summary>
    /// The different encryption types available
    /// </summary>
    public enum EncryptionTypeProxy
    {
        /// <summary>
        /// No encryption
        /// </summary>
        ET_None = 0,

        /// <summary>
        /// The et wep.
        /// </summary>
        ET_Wep = 1,

        /// <summary>
        /// Securirty standard for wireless local area networks.
        /// </summary>
        ET_Wpa = 2
    }

    /// <summary>
    /// The list of all possible ExternalPowerState.
    /// </summary>
    public enum ExternalPowerStateProxy
    {
        /// <summary>
        /// The members are numbered implicitly from 0, so EPS_Unknown is also the default value of
        /// the type. A state that was never set reads as unknown, not as OK.
        /// </summary>
        EPS_Unknown,
        EPS_Ok,
        /// <summary>
        /// EPS_Critical is 2. Adding members after it keeps the existing numbers, but inserting one
        /// before it does not.
        /// </summary>
        EPS_Critical,
    }

    /// <summary>
    /// Enumeration for the FocusMode;
    /// </summary>
    public enum FocusModeProxy
    {
        /// <summary>
        /// Manual focus mode: In this mode the focus pit can be controlled by the client.
        /// </summary>
        FM_Manual,

        /// <summary>
        /// Automatic focus mode: The device automatically manages the focus pit in order to measure distances in the best way.
        /// </summary>
        FM_Automatic,

        /// <summary>
        /// Forced far focus mode: This mode simlates the focus behaviour of the universe instruments. The focus is forced far and the distance measurements might not be accurate.
        /// </summary>
        FM_Overview,

        /// <summary>
        /// Forced near focus mode: This mode simlates the focus behaviour of the universe instruments. The focus is forced near and the distance measurements might not be accurate.
        /// </summary>
        FM_Detail,

        FM_Auto = FM_Automatic,

        FM_OneShot = 4,

        FM_Off = 5,

        AUTO_SENSITIVITY_LOW = 6,

        AUTO_SENSITIVITY_MEDIUM = 7,

        AUTO_SENSITIVITY_HIGH = 8,

        AUTO_SENSITIVITY_SUPER_HIGH = 9
    }

    /// <summary>
    /// Describes different frame types.
    /// </summary>
    public enum FrameTypeProxy
    {
        /// <summary>
        /// The frame type is rectangular.
        /// </summary>
        FT_Rectangular = 0,

        /// <summary>
        /// The frame type is rectangular and complementary horizontal.
        /// </summary>
        FT_RectangularHorizontalComplementary,

        /// <summary>
        /// The frame type is polygonal.
        /// </summary>
        FT_Polygonal,

        /// <summary>
        /// The frame type is full.
        /// </summary>
        FT_Full,

        /// <summary>
        /// The frame type is a ring.
        /// </summary>
        FT_Ring,

        /// <summary>
        /// The frame type ist a dome.
        /// </summary>
        FT_Dome,

        /// <summary>
        /// The frame type is planar.
        /// </summary>
        FT_Planar
    }

    /// <summary>
    /// Neither member has an explicit value, so LicenseType_V1 is 0 and LicenseType_V2 is 1. An
    /// unset value therefore means the V1 licence.
    /// </summary>
    public enum LicenseTypeProxy
    {
        /// <summary>
        /// This is 0 and the default for the type. Keep it first so that uninitialised values stay
        /// on the default licence.
        /// </summary>
        LicenseType_V1, // Default license
        /// <summary>
        /// This is 1. New licence kinds belong after it so that the existing numbers do not change.
        /// </summary>
        LicenseType_V2  // Support for Premium subscription
    }

    /// <summary>
    /// Manual actions in the telescope can be requested for the various calibration procedures.
    /// </summary>
    public enum ManualActionProxy
    {
        /// <summary>
        /// Manual aim to target.
        /// </summary>
        MA_AimToTarget = 0,

        /// <summary>
        /// Manual 3D rotation from the sensor.
        /// </summary>
        MA_Rotate3D,

        /// <summary>
        /// Manual rotation in a single plane.
        /// </summary>
        MA_Rotate,

        /// <summary>
        /// Manual loop measurement.
        /// </summary>
        MA_MeasureLoop,

        /// <summary>
        /// Manual change of target location.
        /// </summary>
        MA_ChangePosition,

        /// <summary>
        /// Manual focus adjustment.
        /// </summary>
        MA_AdjustFocus
    }

    /// <summary>
    /// The possible types of power source.
    /// </summary>
    public enum PowerSourceTypeProxy
    {
        /// <summary>
        /// The PST internal battery.
        /// </summary>
        PST_InternalBattery = 0,

        /// <summary>
        /// An internal battery that powers the meteorological parts of the integrated device.
        /// </summary>
        PST_RadioBattery,

        /// <summary>
        /// The PST external power.
        /// </summary>
        PST_ExternalPower,

        /// <summary>
        /// The PST GNSS base power.
        /// </summary>
        PST_GnssBasePower
    }

    /// <summary>
    /// Enumeration for the SensorPropertyType.
    /// </summary>
    public enum SensorPropertyTypeProxy
    {
        /// <summary>
        /// The firmware version
        /// </summary>
        SPT_Firmware,

        /// <summary>
        /// Model datapath
        /// </summary>
        SPT_Model,

        /// <summary>
        /// The sensor name
        /// </summary>
        SPT_Name,

        /// <summary>
        /// Serial number
        /// </summary>
        SPT_SerialNumber,

        /// <summary>
        /// The receiver identifier
        /// </summary>
        SPT_ReceiverId,

        /// <summary>
        /// Number of bands
        /// </summary>
        SPT_NumberOfChannels,

        /// <summary>
        /// The internal amount of data storage
        /// </summary>
        SPT_InstalledMemory,

        /// <summary>
        /// The Expiration date of the firmware warranty for the GNSS receiver
        /// </summary>
        SPT_FirmwareWarrantyDate,

        /// <summary>
        /// Boolean property specifying if a firmware update is recommended.
        /// </summary>
        SPT_FirmwareUpdateRecommended,

        /// <summary>
        /// Boolean property specifying if the GNSS receiver is a Catalyst receiver.
        /// </summary>
        SPT_IsCatalystReceiver,

        // Further spellings the bridge code uses.
        isCatalystReceiverProperty = SPT_IsCatalystReceiver,
        sensorNumberOfChannelsProperty = SPT_NumberOfChannels,
        sensorReceiverIdProperty = SPT_ReceiverId
    }

    /// <summary>
    /// The Serial Event of a Sensor
    /// </summary>
    public enum SerialEventProxy
    {
        /// <summary>
        /// No Event
        /// </summary>
        SE_NONE,

        /// <summary>
        /// Break Event
        /// </summary>
        SE_BREAK,

        /// <summary>
        /// CTS Event
        /// </summary>
        SE_CTS,

        /// <summary>
        /// Dsr Event
        /// </summary>
        SE_DSR,

        /// <summary>
        /// Dcd Event
        /// </summary>
        SE_DCD,

        /// <summary>
        /// Ring Event
        /// </summary>
        SE_RING
    }

    /// <summary>
    /// All interface types that exist within the product.
    /// </summary>
    public enum BrasatecInterfaceTypeProxy
    {
        /// <summary>
        /// IBrasatecSensorProperties - store all immutable information.
        /// </summary>
        IT_BrasatecSensorProperties,

        /// <summary>
        /// IBrasatecSensorName
        /// </summary>
        IT_BrasatecSensorName,

        /// <summary>
        /// IBrasatecServiceInfo - used to get low-level service information.
        /// </summary>
        IT_BrasatecServiceInfo,

        /// <summary>
        /// IBrasatecInstrumentAccuracy - allow to query the instrument accuracy values.
        /// </summary>
        IT_BrasatecInstrumentAccuracies,

        /// <summary>
        /// IBrasatecInstrumentEdmRange - allow to query the EDM range values.
        /// </summary>
        IT_BrasatecInstrumentEdmRange,

        /// <summary>
        /// IBrasatecPpmCorrectionParameter - used to calculate distance scale error.
        /// </summary>
        IT_BrasatecPpmCorrectionParameter,

        /// <summary>
        /// IBrasatecRadioConfiguration - Get/Set radio parameters.
        /// </summary>
        IT_BrasatecRadioConfigurationTS,

        /// <summary>
        /// IBrasatecRadioConfiguraiton - Get/Set GPS radio parameters.
        /// </summary>
        IT_BrasatecRadioConfigurationGnss,

        /// <summary>
        /// IBrasatecStartupConfiguration - Allow to specify startup behavior of the sensor.
        /// </summary>
        IT_BrasatecStartupConfiguration,

        /// <summary>
        /// IBrasatecWifiConfiguration - Get/Set Wifi parameters.
        /// </summary>
        IT_BrasatecWifiConfiguration,

        /// <summary>
        /// IBrasatecAntenna - Get/Set antenna configuration (type, pole height).
        /// </summary>
        IT_BrasatecAntenna,

        /// <summary>
        /// IBrasatecDisplays - All displayport operations.
        /// </summary>
        IT_BrasatecDisplay,

        /// <summary>
        /// IBrasatecFirmwareUpdate - loading firmware.
        /// </summary>
        IT_BrasatecFirmwareUpdate,

        /// <summary>
        /// IBrasatecAuthenticationinformationsetting.
        /// </summary>
        IT_BrasatecAuthentication,

        /// <summary>
        /// Power information of an instrument.
        /// </summary>
        IT_BrasatecPower,

        /// <summary>
        /// Pressure of the environment.
        /// </summary>
        IT_BrasatecPressure,

        /// <summary>
        /// Temperature of the environment.
        /// </summary>
        IT_BrasatecTemperature,

        /// <summary>
        /// Option codes available for the instrument.
        /// </summary>
        IT_BrasatecOptionCode,

        /// <summary>
        /// Satellite information of the receiver.
        /// </summary>
        IT_BrasatecSatellites,

        /// <summary>
        /// Horizontal angle of the instrument.
        /// </summary>
        IT_BrasatecIdleAngles,

        /// <summary>
        /// TEMP_3D tilt logged from the instrument.
        /// </summary>
        IT_BrasatecTilt,

        /// <summary>
        /// Tilt compensator logged from the instrument.
        /// </summary>
        IT_BrasatecTiltCompensator,

        /// <summary>
        /// Calibration information collected from the instrument.
        /// </summary>
        IT_BrasatecCalibration,

        /// <summary>
        /// Electronic bubble readings collected from instrument.
        /// </summary>
        IT_BrasatecElectronicBubble,

        /// <summary>
        /// Correction values that are applied within the instrument.
        /// </summary>
        IT_BrasatecCorrectionValues,

        /// <summary>
        /// Status light of the antenna.
        /// </summary>
        IT_BrasatecStatusLight,

        /// <summary>
        /// Track light setting operation.
        /// </summary>
        IT_BrasatecTrackLight,

        /// <summary>
        /// Illumination of the reticle.
        /// </summary>
        IT_BrasatecReticle,

        /// <summary>
        /// Direction and angle of instrument adjustment.
        /// </summary>
        IT_BrasatecHorizontalAngleAdjustment,

        /// <summary>
        /// Laser plummet operation.
        /// </summary>
        IT_BrasatecLaserPlummet,

        /// <summary>
        /// Commom servo operations.
        /// </summary>
        IT_BrasatecServo,

        /// <summary>
        /// Setting focus to the current target.
        /// </summary>
        IT_BrasatecServoFocus,

        /// <summary>
        /// Halting focus operation.
        /// </summary>
        IT_BrasatecServoFocusAdvanced,

        /// <summary>
        /// Assoicate a face to the instrument.
        /// </summary>
        IT_BrasatecFace,

        /// <summary>
        /// Joystick inputs of the instrument.
        /// </summary>
        IT_BrasatecJoystick,

        /// <summary>
        /// All information reguarding a target searched for by the instrument.
        /// </summary>
        IT_BrasatecTargets,

        /// <summary>
        /// Operations of aiming a target.
        /// </summary>
        IT_BrasatecTargetAiming,

        /// <summary>
        /// Instrument search for targets.
        /// Search and position are coupled.
        /// </summary>
        IT_BrasatecSearch,

        /// <summary>
        /// Instrument search for targets.
        /// Search and position are decoupled.
        /// </summary>
        IT_BrasatecMultiTargetSearch,

        /// <summary>
        /// Instrument operations about takin measurements.
        /// </summary>
        IT_BrasatecMeasurement,

        /// <summary>
        /// Before measurement, you have to set instrument measure point parameters.
        /// </summary>
        IT_BrasatecMeasurePoints,

        /// <summary>
        /// Instrument operations about tracking.
        /// </summary>
        IT_BrasatecTracking,

        /// <summary>
        /// Contains search and measure operation.
        /// </summary>
        IT_BrasatecSearchAndMeasure,

        /// <summary>
        /// All information, idle angles, temeperature, and power of instrument.
        /// </summary>
        IT_BrasatecIdleData,

        /// <summary>
        /// Angle of sun afete a certain time, location on earth, and given orientation.
        /// </summary>
        IT_BrasatecRTKSurvey,

        /// <summary>
        /// Settings for subscriptions which receiver can operate on.
        /// </summary>
        IT_BrasatecRTKInitialization,

        /// <summary>
        /// Settings for subscriptions which receiver can operate on.
        /// </summary>
        IT_BrasatecRTXQuickStart,

        /// <summary>
        /// Settings for recording data in the reciver.
        /// </summary>
        IT_BrasatecDataLogSurvey,

        /// <summary>
        /// Manage file appended by the receiver.
        /// </summary>
        IT_BrasatecReceiverFiles,

        /// <summary>
        /// Settings for positioning of the receiver.
        /// </summary>
        IT_BrasatecPositioning,

        /// <summary>
        /// Tilt compensation of the antenna.
        /// </summary>
        IT_BrasatecTiltedMeasurement,

        /// <summary>
        /// Scan (ping) settings and data from the receiver.
        /// </summary>
        IT_BrasatecScan,

        /// <summary>
        /// (NEWGNSS)
        /// </summary>
        IT_BrasatecVision,

        /// <summary>
        /// All NMEA NROC settings and data from the receiver (NEWGNSS)
        /// </summary>
        IT_BrasatecNmeaOutput,

        /// <summary>
        /// The state of the streams the subscribe for from the reciver.
        /// </summary>
        IT_BrasatecSubscriptions,

        /// <summary>
        /// Sessions information in the receiver.
        /// </summary>
        IT_BrasatecSessionInfo,

        /// <summary>
        /// When in diagnostic mode read data from the instrumetn regading its health.
        /// </summary>
        IT_BrasatecDiagnostics,

        /// <summary>
        /// Target Id scanning.
        /// </summary>
        IT_BrasatecTargetIdScanning,

        /// <summary>
        /// Inertail navigation (estimation of antenna positions using tilt, API only).
        /// </summary>
        IT_BrasatecInertialNavigation,

        // The total station wrapper's spellings of the same interfaces.
        Face = IT_BrasatecFace,
        Calibration = IT_BrasatecCalibration,
        CorrectionValues = IT_BrasatecCorrectionValues,
        HorizontalAngleAdjustment = IT_BrasatecHorizontalAngleAdjustment,
        IdleAngles = IT_BrasatecIdleAngles,
        IdleData = IT_BrasatecIdleData,
        InstrumentAccuracies = IT_BrasatecInstrumentAccuracies,
        InstrumentEdmRange = IT_BrasatecInstrumentEdmRange,
        Joystick = IT_BrasatecJoystick,
        LaserPlummet = IT_BrasatecLaserPlummet,
        MeasurePoints = IT_BrasatecMeasurePoints,
        Measurement = IT_BrasatecMeasurement,
        MultiTargetSearch = IT_BrasatecMultiTargetSearch,
        PpmCorrectionParameter = IT_BrasatecPpmCorrectionParameter,
        Pressure = IT_BrasatecPressure,
        RadioConfigurationTS = IT_BrasatecRadioConfigurationTS,
        Reticle = IT_BrasatecReticle,
        Search = IT_BrasatecSearch,
        SearchAndMeasure = IT_BrasatecSearchAndMeasure,
        ServiceInfo = IT_BrasatecServiceInfo,
        Servo = IT_BrasatecServo,
        ServoFocus = IT_BrasatecServoFocus,
        ServoFocusAdvanced = IT_BrasatecServoFocusAdvanced,
        StatusLight = IT_BrasatecStatusLight,
        Subscriptions = IT_BrasatecSubscriptions,
        TargetIdScanning = IT_BrasatecTargetIdScanning,
        Targets = IT_BrasatecTargets,
        Tilt = IT_BrasatecTilt,
        TiltCompensator = IT_BrasatecTiltCompensator,
        TrackLight = IT_BrasatecTrackLight,
        Tracking = IT_BrasatecTracking,
        Vision = IT_BrasatecVision,
        DisplayBeta = IT_BrasatecDisplay,
        Scanner = IT_BrasatecScan,
        TargetAimingBeta = IT_BrasatecTargetAiming,

        // Further spellings the bridge code uses.
        SI_ANTENNA = IT_BrasatecAntenna,
        SI_DATA_LOG_SURVEY = IT_BrasatecDataLogSurvey,
        SI_ELECTRONIC_BUBBLE = IT_BrasatecElectronicBubble,
        SI_INERTIAL_NAVIGATION = IT_BrasatecInertialNavigation,
        SI_NMEA_OUTPUT = IT_BrasatecNmeaOutput,
        SI_OPTION_CODE = IT_BrasatecOptionCode,
        SI_POSITIONING = IT_BrasatecPositioning,
        SI_RADIO_CONFIGURATION = IT_BrasatecRadioConfigurationGnss,
        SI_RECEIVER_FILES = IT_BrasatecReceiverFiles,
        SI_RTK_INITIALIZATION = IT_BrasatecRTKInitialization,
        SI_RTK_SURVEY = IT_BrasatecRTKSurvey,
        SI_RTX_QUICK_START = IT_BrasatecRTXQuickStart,
        SI_SATELLITES = IT_BrasatecSatellites,
        SI_SESSION_INFO = IT_BrasatecSessionInfo,
        SI_TILTED_MEASUREMENT = IT_BrasatecTiltedMeasurement,
        sp_InterfaceType_Antenna = IT_BrasatecAntenna,
        sp_InterfaceType_Calibration = IT_BrasatecCalibration,
        sp_InterfaceType_Corrections = IT_BrasatecCorrectionValues,
        sp_InterfaceType_DataLog = IT_BrasatecDataLogSurvey,
        sp_InterfaceType_ElectronicBubble = IT_BrasatecElectronicBubble,
        sp_InterfaceType_InertialNavigation = IT_BrasatecInertialNavigation,
        sp_InterfaceType_NMEAOutput = IT_BrasatecNmeaOutput,
        sp_InterfaceType_OptionCodes = IT_BrasatecOptionCode,
        sp_InterfaceType_Positioning = IT_BrasatecPositioning,
        sp_InterfaceType_RadioConfigurationGnss = IT_BrasatecRadioConfigurationGnss,
        sp_InterfaceType_ReceiverFiles = IT_BrasatecReceiverFiles,
        sp_InterfaceType_RtkInitialization = IT_BrasatecRTKInitialization,
        sp_InterfaceType_RtkSurvey = IT_BrasatecRTKSurvey,
        sp_InterfaceType_RtxQuickStart = IT_BrasatecRTXQuickStart,
        sp_InterfaceType_Satellites = IT_BrasatecSatellites,
        sp_InterfaceType_SensorProperties = IT_BrasatecSensorProperties,
        sp_InterfaceType_SessionInfo = IT_BrasatecSessionInfo,
        sp_InterfaceType_Subscriptions = IT_BrasatecSubscriptions,
        sp_InterfaceType_TiltedMeasurement = IT_BrasatecTiltedMeasurement
    }

    /// <summary>
    /// The instrument startup modes.
    /// </summary>
    public enum StartupModeProxy
    {
        /// <summary>
        /// The instrument is in the survey mode.
        /// </summary>
        SM_Survey = 0,

        /// <summary>
        /// The instrument is in the monitoring mode.
        /// </summary>
        SM_Monitoring,

        /// <summary>
        /// The instrument is in the auto level mode.
        /// </summary>
        SM_AutoLevel,

        /// <summary>
        /// The instrument is in the auto start mode.
        /// </summary>
        SM_AutoStart,

        /// <summary>
        /// The instrument is in the machine control mode.
        /// </summary>
        SM_MachineControl,

        /// <summary>
        /// The instrument is in the remote access mode.
        /// </summary>
        SM_RemoteAccess
    }

    /// <summary>
    /// State of the measurement rate status of the sensor.
    /// </summary>
    public enum StreamingStateProxy
    {
        /// <summary>
        /// The members are numbered implicitly from 0, so default(StreamingStateProxy) is
        /// SS_Starting, not SS_NotStreaming. A fresh or unset field reads as starting.
        /// </summary>
        SS_Starting,
        SS_Streaming,
        SS_Stopping,
        /// <summary>
        /// SS_NotStreaming is 3. The order follows the lifecycle (start, stream, stop, idle), and
        /// reordering it changes every stored number.
        /// </summary>
        SS_NotStreaming
    }

    /// <summary>
    /// Enumeration for correction subscription type
    /// </summary>
    public enum SubscriptionTypeProxy
    {
        /// <summary>
        /// Indicates a newly subscribed xFill  subscription.
        /// </summary>
        SubscriptionType_xFill,

        /// <summary>
        /// Indicates a RTX subscription.
        /// </summary>
        SubscriptionType_RTX,

        /// <summary>
        /// Indicates a RTXFast subscription.
        /// </summary>
        SubscriptionType_RTXFast,

        /// <summary>
        /// Indicates a RangePointRTX subscription.
        /// </summary>
        SubscriptionType_RangePointRTX,

        /// <summary>
        /// Indicates a ViewPointRTX subscription.
        /// </summary>
        SubscriptionType_ViewPointRTX,

        /// <summary>
        /// Indicates a FieldPointRTX subscription.
        /// </summary>
        SubscriptionType_FieldPointRTX,

        /// <summary>
        /// Indicates a PPP subscription.
        /// </summary>
        SubscriptionType_PPP,

        /// <summary>
        /// Indicates a instrument subscription.
        /// </summary>
        SubscriptionType_Instrument,

        // Further spellings the bridge code uses.
        ST_Instrument = SubscriptionType_Instrument
    }

    /// <summary>
    /// Enumeration for WifiParameterType.
    /// </summary>
    public enum WifiParameterTypeProxy
    {
        /// <summary>
        /// The SSID.
        /// </summary>
        WPT_SSID = 0,

        /// <summary>
        /// The encryption.
        /// </summary>
        WPT_Encryption = 1,

        /// <summary>
        /// The channel.
        /// </summary>
        WPT_Channel = 2,

        /// <summary>
        /// The restrictions.
        /// </summary>
        WPT_Restrictions = 3
    }
}
