using System.Linq;
using Brimeto.Types;

namespace Brimeto.Core.CoreCommon
{
    #region Enumerators

    /// <summary>
    /// Enumerator defining core capabilities
    /// </summary>
    internal enum CapabilityId : ushort
    {
        /// <summary>
        ///A physical device 
        /// </summary>
        DevTestDevice = 1,

        /// <summary>
        ///Instrument setup in Simulation.
        ///If enabled: No physical laser is fired or camera image taken. Firmware supplies simulated data. 
        /// </summary>
        HwSimulated = 1031,

        /// <summary>
        ///Allow to connect to remote device and update the software 
        /// </summary>
        FuncFwUpdateMaster = 5024,

        /// <summary>
        ///Allow the device to be updated with new software (maintentance) 
        /// </summary>
        FuncFwUpdaterDevice = 5025,

        /// <summary>
        ///Allow sessions to be used.
        ///If enabled: The user may only work with project and coordinate system if credits are OK (if not, credit warning is displayed).
        ///Currently, we accept a given session also in SX10 start up. Sessions are not really supported in XNP. 
        /// </summary>
        FuncSession = 5027,

        /// <summary>
        ///Allow the user to enter the instrument service menu Service > P2 Maintenance
        ///If enabled: Ability to show pop up for neccessary maintenance work in case of intervalls.  
        /// </summary>
        FuncMaintenanceService = 5028,

        /// <summary>
        ///If enabled: Show an operational summary popup on panel like is/was done in live menu instead.
        ///If disabled: Device will never show summary information to user. 
        /// </summary>
        FuncOperationalSummary = 5030,

        /// <summary>
        ///Instrument setup which emulates options and hardware on a device which does not exist physically. 
        /// </summary>
        FuncSimulated = 5031,

        /// <summary>
        ///All mounted devices are visible for supervisor.
        ///If enabled: All mounted devices are visibile. 
        ///Certain models can be only visible to the supervisor or trusted subsystems. 
        /// </summary>
        FuncAllMountedDevices = 5032,

        /// <summary>
        ///Configured via Service P2 Rtc battery 
        ///Enabler for:
        ///Show Real Time Clock is null dialog (popup information that device time is not set) during startup (live) ,
        ///Allow backup battery enabling,
        ///In 1 value capable devices it brings up capability controlled argument in datetime set command.
        /// </summary>
        FuncRtc = 5061,

        /// <summary>
        ///If enabled Allows device to change Wifi (wireless) settings precense in menus.
        ///Wifi as communication channel can be always used by protocols it was supported on.
        /// </summary>
        FuncWiFi = 5062,

        /// <summary>
        ///Short description: If enabled: Configuration part is visible in configuration menu.
        ///If disabled: No longer possible to change setting in menu, jobs operate keeping old frequency.
        ///For AP devices it will also result in freesum event. 
        /// </summary>
        FuncLongRangeRadio = 5063,

        /// <summary>
        ///Normal mode eg. TDL.
        ///A failed attempt is made until success after 8 starts. ATTENTION: After this operation, the device is put into error state waiting for start button reset.
        ///Bit false --> no normal behaviour; devices are not started; 
        /// </summary>
        FuncOneWireCache = 5064,

        /// <summary>
        ///Each 1wire bus has a normal mode for device start. Does this bus support normal mode? Outside normal mode only boot mode is used, reducing bus speed. 
        /// </summary>
        FuncOneWireBusI2c = 5995,

        /// <summary>
        ///Wireless network class 0. 
        /// </summary>
        FuncWifiInfraAp = 5996,

        /// <summary>
        ///one wire bus devices are conected 
        /// </summary>
        FuncOneWireBus = 5997,

        /// <summary>
        ///Heat in working range? 
        /// </summary>
        FuncHeatInWorkingRange = 5998,

        /// <summary>
        ///No heat situation 
        /// </summary>
        FuncHeatNormal = 5999,

        /// <summary>
        ///Allow a device handler to share functional capabilities to it current users.
        ///Capabilities described by this capability.
        ///true: allow
        ///false: disallow, return no support for all descibed by this capablitiy.
        /// </summary>
        FuncAbstractSummerySupervisor = 6000,

        /// <summary>
        ///Allow a device to handle actual capability informations of variable capbilities.
        ///true:allow
        ///false;disallow, means , return no support for all describd by this capability. 
        /// </summary>
        FuncAbstractVariableAreaSupervisor = 6001,

        /// <summary>
        ///Eanble report of operational summary.
        ///If disabled: device will not report events. 
        /// </summary>
        MainOperationalSummary = 7016,

        /// <summary>
        ///Eanble wireless networking configuration settings for Wi Fi
        ///This is a master capability to disallow XNP++ client / AP setting configuration (ie. master override)
        ///This is different from the FuncWifiS1 capaiblity that is used to toggle WiFi usage at startup time
        ///This is a service capability we can use as it is intended to be permanaent settings
        ///We preserve the current FuncWifiS1 setting until settings have been stored and then revert back after settings are stored 
        ///* true: allow
        ///* false: disallow, return no support for all described by this capability.
        /// </summary>
        MainWiFi = 7017,

        /// <summary>
        ///Eanble LRR configuration settings.
        ///This is a master capability to disallow LRR configuration from a supervisor (ie. master override).This is a service capability we can use as it is intended to be permanaent settings.We preserve the current capability setting until settings have been stored and then revert back after settings are stored
        ///aligning with WiFi implementation. 
        /// </summary>
        MainLongRangeRadio = 7018,

        /// <summary>
        ///This is a capability which says that the CDE and adjustments has been verifed to be consistent and able to use by a device. 
        /// </summary>
        MainSystemVerified = 7019,

        /// <summary>
        ///A so-called permanent capability (5 Years)
        ///Allow devices with battery. Devices which use another dynamic capability than the hw-capability. 
        /// </summary>
        MainHardwareWarranty = 7095,

        /// <summary>
        ///Allows setting the access point channel.
        /// </summary>
        MainWifiApSetChannel = 7096,

        /// <summary>
        ///Access point with WPA2 encryption.
        /// </summary>
        MainWifiApWpa2 = 7097,

        /// <summary>
        ///Update service date value capability.
        ///Eg. Update date to MechLoad device. 
        /// </summary>
        MainMaintenanceServiceDate = 7098,

        /// <summary>
        ///Access point with WEP encryption.
        /// </summary>
        MainWifiAp = 7099,

        /// <summary>
        ///Allow service date calendar in supervisor service menu screen 1.
        ///Eg. FuncServiceP1Diag capability can be used when we need to access TU12 support 
        /// </summary>
        OptServiceDefault = 10000,

        /// <summary>
        ///Option to use Wifi capabilities.
        ///Is this is disabled device will never start with  Wisi 
        /// </summary>
        OptWiFi = 10001,

        /// <summary>
        ///Option to disallow use of Lrr frequency selection i.e Wifi / Llr is installed and configurable
        ///If this capability is disallowed, device cannot stat with LlrS1 set
        /// </summary>
        OptLongRangeRadio = 10002,

        /// <summary>
        ///Instrument setup. Enable operation with a Bluetooth modem 
        /// </summary>
        OptBluetooth = 10003,

        /// <summary>
        ///Allow device to use reserved protocol commands 96 to 111.
        ///true: allow
        ///false: not in use return errors for commands on protocols 96 to 111
        ///The meaning of the capability is independent of street address.
        ///To build a capability control for a device specific protocol you should
        ///set all bits for used device protocols. The bits are overlapping between 2 devices!
        ///Core capabilities.
        ///Applies for all devices with a supervisor. Controls only the Core protocol on
        ///supervisor driver level. Supervisor protocols have their own capabilities.
        /// </summary>
        OptCoreReserv4 = 10004,

        /// <summary>
        ///Allow device to use reserved protocol commands 112 to 127.
        ///true: allow
        ///false: not in use return errors for commands on protocols 112 to 127 
        /// </summary>
        OptCoreReserv5 = 10005,

        /// <summary>
        ///Allow device to use reserved protocol commands 128 to 143.
        ///true: allow
        ///false: not in use return errors for commands on protocols 128 to 143 
        /// </summary>
        OptCoreReserv6 = 10006,

        /// <summary>
        ///Allow device to use reserved protocol commands 144 to 159.
        ///true: allow
        ///false: not in use return errors for commands on protocols 144 to 159 
        /// </summary>
        OptCoreReserv7 = 10007,

        /// <summary>
        ///Allow device to use reserved protocol commands 160 to 175.
        ///true: allow
        ///false: not in use return errors for commands on protocols 160 to 175 
        /// </summary>
        OptCoreReserv8 = 10008,

        /// <summary>
        ///Allow device to use reserved protocol commands 176 to 191.
        ///true: allow
        ///false: not in use return errors for commands on protocols 176 to 191 
        /// </summary>
        OptCoreReserv9 = 10009,

        /// <summary>
        ///Allow device to use reserved protocol commands 192 to 213.
        ///true: allow
        ///false: not in use return errors for commands on protocols 192 to 213 
        /// </summary>
        OptCoreReserv10 = 10010,

        /// <summary>
        ///Debug Standby pilot state.
        ///true: support all supervisor state setting
        ///Instrument does not perform standby state change if disabled. It shall return error internally.
        ///Performance: No command, singleton access, address: L2 does NOT have any command to switch activity of core protocol supervisor diagnostic 0xFE. 
        /// </summary>
        InterStandbyStateSupported = 50000,

        /// <summary>
        ///Added 29.9.2017 Needed for CB10
        ///Firmware update enable
        ///true: support Update pilot state
        ///false: do not allow update to L3
        ///Instrument does not perform update state change if disabled. It shall return error internally.
        ///Performance: No command, singleton access, address: L2 does NOT have any command to switch activity of core protocol supervisor diagnostic 0xFE. 
        /// </summary>
        InterUpdateStateSupported = 50001,

        /// <summary>
        ///Debug event show by instrument itself.
        ///false (or not set): Do not send protocol commands on pilot state change.
        ///true: Send protocol command on pilot state change
        ///Design goal is that Instrument does not need to perform any action for complex diagnostic system when a system is changing the
        ///activity state. System is self-sufficient to guide activity to other subjects.
        ///Meaning Handler and driver can be set into operational disaply mode by sending debug to commands. Only level 1 of 3 levels are used in this mode.
        ///Protocol events are ignored at stack.Core requests are visible only to the receiving devices.
        ///Performance: No command, singleton access, address: L2 shall not do anything with this capability. It is only for diagnostics systems. Set over all
        ///instrument when in debug mode (true). Otherwise keep false. 
        /// </summary>
        InterPrepareStateChangeSupported = 50002,

        /// <summary>
        ///Allow usage of service log.
        ///Diagnostics systems may use service log information only if bit is set true. 
        /// </summary>
        InterServiceLog = 50003,

        /// <summary>
        ///Added 1.6.2018 Internal for needed for CB10
        ///Instrument contains capability FuncOneWireCache - ie. the initialisation will start all 1-wire devices (24) and then check if they exist.
        ///This flag is set by the later starup, so if a device dont have the capablity FuncOneWireCache and still is running, force it into lock system state. 
        /// </summary>
        InterContainsOneWireCache = 50004,

        /// <summary>
        /// Just for information: If registration is disabled == not allow user registration,
        /// than advanced1 of any device can not set main capablity true -> main capability not accessible in client (master override)
        /// </summary>
        InterAllowUserRegistration = 50005,

        /// <summary>
        ///Instrument uses HW sensors. When value is false, device triggers "heat in working range" event to generate alarm indication.
        ///Function caps can not be true both.
        ///This is not firmware but hardware capability. Sensors for heat warming measurement are there or not there. It never changes if
        ///instrument can be switched running. 
        /// </summary>
        InterHeatInWorkingRange = 50006,

        /// <summary>
        ///Instrument or device normal temperature detected.
        ///Function caps can not be true both. 
        /// </summary>
        InterHeatNormal = 50007,

        /// <summary>
        ///Device can work with datetime setting commands 2 and 4 simultaneously. 
        /// </summary>
        InterSeparateRtcUtcSetArgument = 50008
    }

    /// <summary>
    /// Numeric bounds of each capability id group; boundaries are given in hex while CapabilityId
    /// uses decimal.
    /// </summary>
    internal enum CapabilityRanges : uint
    {
        /// <summary>
        /// Device ids run from 1 to 999 (0x3E7).
        /// </summary>
        DeviceStart = 0x00001,

        DeviceEnd = 0x003E7,

        /// <summary>
        /// Hardware ids run from 1000 to 2999 (0x3E8 to 0xBB7); HwSimulated at 1031 falls here.
        /// </summary>
        HardwareStart = 0x003E8,

        HardwareEnd = 0x00BB7,

        /// <summary>
        /// Functional ids start at 5000 (0x1388), core functional ids at 5900 (0x170C), and the
        /// group ends at 5999 (0x176F). FuncOneWireBusI2c at 5995 through FuncHeatNormal at 5999
        /// lie in the core part, while FuncWiFi at 5062 does not.
        /// </summary>
        FunctionStart = 0x01388,

        FuncCoreStart = 0x0170C,

        FunctionEnd = 0x0176F,

        /// <summary>
        /// Abstract ids run from 6000 (0x1770) to 6999 (0x1B57), core part up to 6050 (0x17A2);
        /// FuncAbstractSummerySupervisor at 6000 and FuncAbstractVariableAreaSupervisor at 6001 are
        /// in this range despite their Func prefix.
        /// </summary>
        AbstractStart = 0x01770,

        AbstractCoreEnd = 0x017A2,

        AbstractEnd = 0x01B57,

        /// <summary>
        /// Main ids run from 7000 (0x1B58) to 7999 (0x1F3F), core part from 7016 (0x1B68) to 7099
        /// (0x1BBB). MainOperationalSummary at 7016 opens the core part and MainWifiAp at 7099
        /// closes it; the access point capabilities used by the Wi-Fi configuration all fall
        /// between 7096 and 7099.
        /// </summary>
        MainStart = 0x01B58,

        MainCoreStart = 0x01B68,

        MainCoreEnd = 0x01BBB,

        MainEnd = 0x01F3F,

        /// <summary>
        /// Option ids run from 10000 (0x2710) to 10200 (0x27D8), core part up to 10010 (0x271A);
        /// OptCoreReserv10 at 10010 is the last core option.
        /// </summary>
        OptionsStart = 0x02710,

        OptionsCoreEnd = 0x0271A,

        OptionsEnd = 0x027D8,

        /// <summary>
        /// Internal ids run from 50000 (0xC350) to 50999 (0xC737), core part up to 50100 (0xC3B4);
        /// the Inter capabilities from 50000 to 50008 all lie in the core part.
        /// </summary>
        InternalsStart = 0x0C350,

        /// <summary>
        /// No group exists between 3000 and 4999 or between 8000 and 9999; an id there matches no
        /// Start/End pair.
        /// </summary>
        InternalsCoreEnd = 0x0C3B4,

        InternalsEnd = 0x0C737
    }

    /// <summary>
    /// Enumerator defining hardware error codes
    /// </summary>
    internal enum HwErrorCode : byte
    {
        /// <summary>
        ///Name=None 
        /// </summary>
        None = 0x00,

        /// <summary>
        ///Name=Failed 
        /// </summary>
        Failed = 0x01,

        /// <summary>
        ///Name=Flash 
        /// </summary>
        Flash = 0x02,

        /// <summary>
        ///Name=Ram 
        /// </summary>
        Ram = 0x03,

        /// <summary>
        ///Name=I2c 
        /// </summary>
        I2c = 0x04
    }

    /// <summary>
    /// Enumerator defining XNP channels.
    /// </summary>
    /// <remarks>Any device types non included in TTraceChannelsCore will be mapped to static channel 1.</remarks>
    internal enum TraceChannel : uint
    {
        /// <summary>
        ///Supervisor DiagMain . 
        /// </summary>
        TraceThroughPutTestSupervisor = 0x00000001,

        /// <summary>
        ///CommonTest . 
        /// </summary>
        TestTrace = 0x00000002,

        ///<summary>TrafficLog = 3 </summary>
        TrafficLogTrace = 0x00000003,

        ///<summary>Supervisor = 4 </summary>
        SupervisorTrace = 0x00000004,

        ///<summary>Load = 22 </summary>
        LoadTrace = 0x000000016,

        ///<summary>TestChannel1 = 1001 </summary>
        TestTraceChannel1 = 0x000003E9,

        ///<summary>TestChannel2 = 1002 </summary>
        TestTraceChannel2 = 0x000003EA,

        ///<summary>XnpStackChannel = 1003 </summary>
        XnpStack = 0x000003EB,

        ///<summary>ThreadScheduler = 1004 </summary>
        QueueThread = 0x000003EC
    }

    /// <summary>
    /// Enumerator defining XNP trace codes for CommonTest channel
    /// </summary>
    internal enum TraceCodeTestTrace : uint
    {
        ///<summary>TestTu32 = 5 </summary>
        DeviceCommonTu32 = 0x00000005,

        ///<summary>TestTStringA = 10 </summary>
        DeviceCommonTestTStringA = 0x0000000A,

        ///<summary>TestTBool = 100 </summary>
        DeviceCommonTestTBool = 0x00000064
    }

    /// <summary>
    /// Enumerator defining XNP trace codes for DeviceXnpStack channel
    /// </summary>
    internal enum TraceCodesXnpStack : uint
    {
        ///<summary>WrongAddress = 1 </summary>
        WrongAddress = 0x00000001,

        ///<summary>WrongCounter = 2 </summary>
        WrongCounter = 0x00000002,

        ///<summary>WrongCheckSum = 3 </summary>
        WrongCheckSum = 0x00000003,

        ///<summary>WrongDataLenght = 4 </summary>
        WrongDataLenght = 0x00000004,

        ///<summary>WrongMessageType = 5 </summary>
        WrongMessageType = 0x00000005
    }

    /// <summary>
    /// Enumerator defining possible test trace bitmasks for TestTrace channel
    /// </summary>
    internal enum TraceMask : uint
    {
        /// <summary>
        ///TestMaskBit0 = 1
        ///First test bit
        ///Found on device common channel 
        /// </summary>
        TestTraceMaskBit0 = 0x00000001,

        /// <summary>
        ///TestMaskBit1 = 2 
        /// </summary>
        TestTraceMaskBit1 = 0x00000002
    }

    /// <summary>
    /// Enumerator defining possible trace masks 
    /// </summary>
    internal enum TraceMaskXnpStack : uint
    {
        /// <summary>
        ///LowLevelError = 1
        ///Device driver error found from communications.
        ///Found on Communication channel 
        /// </summary>
        LowLevelErrorMask = 0x00000001,

        /// <summary>
        ///LogicalError = 2
        ///Falut found on message protocol receive 
        /// </summary>
        LogicalErrorMask = 0x00000002,

        /// <summary>
        ///Failure = 16
        ///All ways printed. 
        /// </summary>
        Debug = 0x00000010
    }
    #endregion
    #region Structures
    #endregion
}
