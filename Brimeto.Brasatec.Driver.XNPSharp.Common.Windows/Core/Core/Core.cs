using System.Linq;

namespace Brimeto.Core.Core
{
    #region Enumerators

    /// <summary>
    /// Enumerator defining different device types. This will be part of Xnp++ specification.
    /// </summary>
    internal enum DeviceType : byte
    {
        /// <summary>
        ///Test = 100
        ///As we define Xnp++ standard, we configure fix device id's to some devices to make integration easier.
        ///This is a special code where device id's lower than the given id are configured devices.
        ///So if we define a new device to be 99 then all channles with 99 and below will be reserved for given device. 
        /// </summary>
        Test = 0x64,

        /// <summary>
        ///Supervisor = 255 
        /// </summary>
        Supervisor = 0xFF
    }

    /// <summary>
    /// Enumerator defining interface protocols
    /// </summary>
    internal enum InterfaceId : byte
    {
        /// <summary>
        ///XnpInternal = 1
        ///This is a virtual protocol between handler and wrapper, not visible for outside.
        ///Protocol behavior dependeds on underlying hardware. For example if using a CAN:
        /// Handler to wrapper: STD:11-bit, Frame:Remote Transmit Request(RTR)
        /// Wrapper to handler: STD:11-bit, Frame:Data Frame. 
        /// </summary>
        XnpInternal = 0x01,

        /// <summary>
        ///DeviceCommon = 2 
        /// </summary>
        DeviceCommon = 0x02,

        /// <summary>
        ///FileTransfer = 16
        ///Generig file transfer protocol.
        ///This protocol is not continously avaialble from stack initialization. 
        ///It needs to be registered and deregistered from an application. 
        ///After deregistration of an application all messages for this protocol will be ignored.
        ///Application initiated protocol with availability limitation.
        ///Maximum 1 master via 1 medium. Can not serve multiple protocols with given ranges into same protocol dispatch node. 
        /// </summary>
        FileTransfer = 0x10,

        /// <summary>
        ///Serial = 23 
        /// </summary>
        Serial = 0x17,

        /// <summary>
        ///OneWireManagement = 24 
        /// </summary>
        OneWireManagement = 0x18,

        /// <summary>
        ///Variables = 25
        ///Generig variable protocol for device configurations and states. 
        /// </summary>
        Variables = 0x19,

        /// <summary>
        ///CommonDiagnostics = 32
        ///Generig diagnostic protocol for device diagnostics.
        ///Temperatures, cumulative stats, uptime etc. 
        /// </summary>
        CommonDiagnostics = 0x20,

        /// <summary>
        ///Battery = 96 
        /// </summary>
        Battery = 0x60,

        /// <summary>
        ///SupervisorManagement = 248
        ///Manage all no supervisor devices with supervisor.
        ///Devices mounted into supervisor are managed with this protocol.
        ///Eg. connect, disconnect from supervisor, supervisor capability control.
        ///device presence
        /// </summary>
        SupervisorManagement = 0xF8,

        /// <summary>
        ///BurstTest = 250 
        /// </summary>
        /// <remarks>This is debug utility for implementators, not final software functionality.</remarks>
        BurstTest = 0xFA,

        /// <summary>
        ///CmdMgr = 251
        ///Manage command methods i.e the command queuing.
        ///This protocol is not continously avaialble from stack initialization.
        ///It needs to be registered and deregistered from an application.
        ///After deregistration of an application all messages for this protocol will be ignored.
        /// </summary>
        CmdMgr = 0xFB,

        /// <summary>
        ///InstrumentConnect = 252
        ///Pairing with device.
        ///Eg. serial number, CSID, device channels in initialized
        /// </summary>
        InstrumentConnect = 0xFC,

        /// <summary>
        ///WirelessNetworking = 253
        ///Managment of wireless network
        ///SSID, Authentication keys
        /// </summary>
        WirelessNetworking = 0xFD,

        /// <summary>
        ///SupervisorDiagnostic = 254 
        /// </summary>
        SupervisorDiagnostic = 0xFE,

        /// <summary>
        ///Supervisor = 255 
        /// </summary>
        Supervisor = 0xFF
    }
    #endregion
    #region Structures
    #endregion
}
