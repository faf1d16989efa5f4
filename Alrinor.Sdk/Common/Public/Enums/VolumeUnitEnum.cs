/*
 * Lists volume unit choices as short values from 999 to 1022. Each member carries a VolumeUnitInfo
 * attribute that pairs it with a UnitsNet VolumeUnit, a display symbol and a small integer.
 * Several members share the same UnitsNet unit and symbol and differ only in name, value and that
 * integer.
 */
using System.Runtime.InteropServices;
using Alrinor.Sdk.Common.Public.Attributes;
using UnitsNet.Units;

namespace Alrinor.Sdk.Common.Public.Enums
{
    /// <summary>
    /// ComVisible(true) exposes the enum to COM callers. The short base type stores each member in
    /// 16 bits, which holds 999 to 1022.
    /// </summary>
    [ComVisible(true)]
    public enum VolumeUnitEnum : short
    {
        /// <summary>
        /// UnitManual sits at 999, just below the run starting at 1000, and maps to CubicMeter with
        /// the same symbol and integer as MeterMm.
        /// </summary>
        [VolumeUnitInfo(VolumeUnit.CubicMeter, "m³", 3)] UnitManual = 999,
        [VolumeUnitInfo(VolumeUnit.CubicMeter, "m³", 3)] MeterMm = 1000,
        [VolumeUnitInfo(VolumeUnit.CubicMeter, "m³", 3)] MeterMm10Th = 1001,
        [VolumeUnitInfo(VolumeUnit.CubicMeter, "m³", 2)] MeterCm = 1002,
        [VolumeUnitInfo(VolumeUnit.CubicMeter, "m³", 3)] Mm10Th = 1003,
        [VolumeUnitInfo(VolumeUnit.CubicFoot, "ft³", 2)] Feet = 1004,
        [VolumeUnitInfo(VolumeUnit.CubicFoot, "ft³", 2)] Ftin32ThApo = 1005,
        [VolumeUnitInfo(VolumeUnit.CubicFoot, "ft³", 2)] Ftin16ThApo = 1006,
        [VolumeUnitInfo(VolumeUnit.CubicFoot, "ft³", 2)] Ftin8ThApo = 1007,
        [VolumeUnitInfo(VolumeUnit.CubicFoot, "ft³", 2)] Ftin4ThApo = 1008,
        /// <summary>
        /// The Inch members from 1009 to 1013 map to CubicFoot and ft³. Only Inch2, Inch10Th and
        /// Inch3, from 1020 on, map to CubicInch.
        /// </summary>
        [VolumeUnitInfo(VolumeUnit.CubicFoot, "ft³", 2)] Inch = 1009,
        [VolumeUnitInfo(VolumeUnit.CubicFoot, "ft³", 2)] Inch32Th = 1010,
        [VolumeUnitInfo(VolumeUnit.CubicFoot, "ft³", 2)] Inch16Th = 1011,
        [VolumeUnitInfo(VolumeUnit.CubicFoot, "ft³", 2)] Inch8Th = 1012,
        [VolumeUnitInfo(VolumeUnit.CubicFoot, "ft³", 2)] Inch4Th = 1013,
        [VolumeUnitInfo(VolumeUnit.CubicYard, "yd³", 3)] Yard = 1014,
        [VolumeUnitInfo(VolumeUnit.CubicMeter, "m³", 1)] Meter10Th = 1015,
        [VolumeUnitInfo(VolumeUnit.CubicMeter, "m³", 0)] Meter = 1016,
        [VolumeUnitInfo(VolumeUnit.CubicFoot, "ft³", 1)] Feet10Th = 1017,
        [VolumeUnitInfo(VolumeUnit.CubicFoot, "ft³", 0)] Feet2 = 1018,
        [VolumeUnitInfo(VolumeUnit.CubicMillimeter, "mm³", 0)] Mm = 1019,
        [VolumeUnitInfo(VolumeUnit.CubicInch, "in³", 2)] Inch2 = 1020,
        [VolumeUnitInfo(VolumeUnit.CubicInch, "in³", 1)] Inch10Th = 1021,
        [VolumeUnitInfo(VolumeUnit.CubicInch, "in³", 0)] Inch3 = 1022,
    }
}
