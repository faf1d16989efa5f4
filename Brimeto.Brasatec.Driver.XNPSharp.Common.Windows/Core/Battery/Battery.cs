using System;

namespace Brimeto.Core.Battery
{
    #region Enumerators

    /// <summary>
    /// Enumerator defining the external power supply states
    /// </summary>
    internal enum Ac : uint
    {
        /// <summary>
        ///Offline = 0 
        /// </summary>
        Offline = 0x00,
        /// <summary>
        ///Online = 1 
        /// </summary>
        Online = 0x01,
        /// <summary>
        ///BackupPower = 2 
        /// </summary>
        BackupPower = 0x02,
        /// <summary>
        ///UnknownAcPower = 255 
        /// </summary>
        UnknownAcPower = 0xFF
    }

    /// <summary>
    /// Enumerator defining battery chemistry types
    /// </summary>
    internal enum Chemistry : uint
    {
        /// <summary>
        ///Alkaline = 1 
        /// </summary>
        Alkaline = 0x01,
        /// <summary>
        ///Nicd = 2 
        /// </summary>
        Nicd = 0x02,
        /// <summary>
        ///Nimh = 3 
        /// </summary>
        Nimh = 0x03,
        /// <summary>
        ///Lion = 4 
        /// </summary>
        Lion = 0x04,
        /// <summary>
        ///Lipoly = 5 
        /// </summary>
        Lipoly = 0x05,
        /// <summary>
        ///Zincair = 6 
        /// </summary>
        Zincair = 0x06,
        /// <summary>
        ///UnknownBatteryChemistry = 255 
        /// </summary>
        UnknownBatteryChemistry = 0xFF
    }

    /// <summary>
    /// Enumerator defining battery events
    /// </summary>
    internal enum EventId : byte
    {
        /// <summary>
        ///PowerChanged = 1 
        /// </summary>
        PowerChanged = 0x01
    }

    /// <summary>
    /// Enumerator defining battery status flags
    /// </summary>
    [Flags]
    internal enum Flag : uint
    {
        /// <summary>
        ///High = 1 
        /// </summary>
        High = 0x01,

        /// <summary>
        ///Low = 2 
        /// </summary>
        Low = 0x02,

        /// <summary>
        ///Critical = 4 
        /// </summary>
        Critical = 0x04,

        /// <summary>
        ///Charging = 8 
        /// </summary>
        Charging = 0x08,

        /// <summary>
        ///NoBattery = 128 
        /// </summary>
        NoBattery = 0x80,

        /// <summary>
        ///UnknownBatteryFlag = 255 
        /// </summary>
        /// <remarks>
        ///Some device does not submit battery status and uses this value to distinguish between no battery and unknow status.
        ///A powered off device may submit a status of unknown battery status.
        /// </remarks>
        UnknownBatteryFlag = 0xFF,

        /// <summary>
        ///SystemHeatWarm = 4096 
        /// </summary>
        SystemHeatWarm = 0x1000,

        /// <summary>
        ///SystemHeatCritical = 8192 
        /// </summary>
        SystemHeatCritical = 0x2000,

        /// <summary>
        ///ButtonPowerOff = 65536 
        /// </summary>
        ButtonPowerOff = 0x10000,

        /// <summary>
        ///SoftwarePowerOff = 131072 
        /// </summary>
        SoftwarePowerOff = 0x20000
    }

    /// <summary>
    /// Enumerator defining battery functions
    /// </summary>
    internal enum FunctionId : byte
    {
        /// <summary>
        ///BatteryStatus = 1
        /// </summary>
        BatteryStatus = 0x01
    }
    #endregion
    #region Structures
    #endregion
}
