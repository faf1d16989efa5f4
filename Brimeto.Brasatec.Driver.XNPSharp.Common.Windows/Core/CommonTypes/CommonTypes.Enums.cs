using System;
using System.Linq;

namespace Brimeto.Core.CommonTypes
{
    #region Enumerators
    /// <summary>
    /// Capability validity state
    /// </summary>
    internal enum CapabilityStatus : byte
    {
        /// <summary>
        ///Invalid value. 
        /// </summary>
        InvalidValue = 0x00,
        /// <summary>
        ///Capability is valid. 
        /// </summary>
        Ok = 0x01,
        /// <summary>
        ///Capability is not valid. 
        /// </summary>
        NotOk = 0x02,
        /// <summary>
        ///Capability N/A.
        /// </summary>
        Na = 0x03
    }

    /// <summary>
    /// Enumerator defining core capability types
    /// </summary>
    internal enum CapabilityType : uint
    {
        /// <summary>
        ///Unknown type. 
        /// </summary>
        None = 0x00000000,
        /// <summary>
        ///This identifies capabilities related to the device behaviour and will be activated under certain software conditions. 
        /// </summary>
        Functional = 0x00000001,
        /// <summary>
        ///This identifies a group of capabilities related to the device boards and hardware options. 
        /// </summary>
        Hardware = 0x00000002,
        /// <summary>
        ///This identifies software options. 
        /// </summary>
        Option = 0x00000003,
        /// <summary>
        ///This identifies capabilities which will be released to user, service personnel and content managers. 
        /// </summary>
        Device = 0x00000004,
        /// <summary>
        ///This identifies capabilities only for testing and development phases. Certain capabilities are restricted to be used by test equipment only. 
        /// </summary>
        Internal = 0x00000005,
        /// <summary>
        ///This identifies capabilities for main settings 
        /// </summary>
        Main = 0x00000006
    }

    /// <summary>
    /// InstrumentAccessLevel
    /// </summary>
    /// <remarks>Defines the app control level to different instrument tabs.</remarks>
    internal enum InstrumentAccessLevel : byte
    {
        /// <summary>
        ///Invalid access level (no rights to access functionality). 
        /// </summary>
        Locked = 0,
        /// <summary>
        ///Lowest user level user level all functionality (except lock and admin pages).
        ///Device level with restricted functionality. For trusted ordinary end users. 
        /// </summary>
        User = 1,
        /// <summary>
        ///Very dedicated test level access, defined in DefFngr.h ACCESS_LEVEL_TRACE
        ///Medium level user level with restricted functionality. For trusted ordinary end users.
        ///Full calibration and tilt axis only adjustment. Requires restart. For trusted end users. 
        /// </summary>
        Trace = 20,
        /// <summary>
        ///Internal test level access, defined in DefFngr.h ACCESS_LEVEL_SERVICE
        ///Favorites list to full service menu. (Press service P1). For trusted service technicians 
        /// </summary>
        Service = 50,
        /// <summary>
        ///Based on LKFOP_OPER_LEVEL=3 setting.
        ///Limited device service level access. Lower than factory but upper than Favorites. For trusted service technicians. 
        /// </summary>
        Device = 80,
        /// <summary>
        ///Based on LKFOP_OPER_LEVEL=4 setting.
        ///Highest and only factory level access. For trusted service technicians.
        ///This level should not be programmed because all other access levels are derived
        ///from this by subtracting some functionality, except lock and admin page. 
        /// </summary>
        Admin = 100,
    }

    /// <summary>
    /// Enumerator defining error severity levels
    /// </summary>
    internal enum Severity : byte
    {
        /// <summary>
        ///Info = 1 
        /// </summary>
        Info = 0x01,
        /// <summary>
        ///Warning = 2 
        /// </summary>
        Warning = 0x02,
        /// <summary>
        ///Error = 3 
        /// </summary>
        Error = 0x03
    }

    /// <summary>
    /// Enumerator defining different trace streams such as file print and event streaming
    /// </summary>
    [Flags]
    internal enum TraceStream : byte
    {
        /// <summary>
        ///Traces are disabled on both event and file destination.
        /// </summary>
        None = 0x00,

        /// <summary>
        ///Traces are sent to event destination 
        /// </summary>
        Event = 0x01,

        /// <summary>
        ///Traces are written to file  
        /// </summary>
        File = 0x02,

        /// <summary>
        ///Traces are sent to event destination and written to file on a device  
        /// </summary>
        Both = 0x03
    }
    #endregion
    #region Structures
    #endregion
}
