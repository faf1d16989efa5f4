namespace Alrinor.Sdk.Common.Public.Enums
{
    using System.Runtime.InteropServices;
    using Attributes;
    using UnitsNet.Units;

    /// <summary>
    /// List of possible area units and associated information.
    /// </summary>
    [ComVisible(true)]
    public enum AreaUnitEnum : short
    {
        /// <summary> [m²] Manual entry </summary>
        [AreaUnitInfo(AreaUnit.SquareMeter, "m²", 3)]
        UnitManual = 99,

        /// <summary> [m²] Square Metres (0.###) [mm]</summary>
        [AreaUnitInfo(AreaUnit.SquareMeter, "m²", 3)]
        MeterMm = 100,

        /// <summary> [m²] Square Metres (0.###0) [mm] (1/10th for advanced)</summary>
        [AreaUnitInfo(AreaUnit.SquareMeter, "m²", 3)]
        MeterMm10Th = 101,

        /// <summary> [m²] Square Metres (0.##) [cm]</summary>
        [AreaUnitInfo(AreaUnit.SquareMeter, "m²", 2)]
        MeterCm = 102,

        /// <summary> [m²] Square Millimetre (0.###) [mm] 1/10th of mm</summary>
        [AreaUnitInfo(AreaUnit.SquareMeter, "m²", 3)]
        Mm10Th = 103,

        /// <summary> [ft²] 0.00 (decimal feet)</summary>
        [AreaUnitInfo(AreaUnit.SquareFoot, "ft²", 2)]
        Feet = 104,

        /// <summary> [ft²] ft.in 32ths</summary>
        [AreaUnitInfo(AreaUnit.SquareFoot, "ft²", 2)]
        Ftin32ThApo = 105,

        /// <summary> [ft²] ft.in 16ths</summary>
        [AreaUnitInfo(AreaUnit.SquareFoot, "ft²", 2)]
        Ftin16ThApo = 106,

        /// <summary> [ft²] ft.in 8ths</summary>
        [AreaUnitInfo(AreaUnit.SquareFoot, "ft²", 2)]
        Ftin8ThApo = 107,

        /// <summary> [ft²] ft.in 4ths</summary>
        [AreaUnitInfo(AreaUnit.SquareFoot, "ft²", 2)]
        Ftin4ThApo = 108,

        /// <summary> [ft²] 0.00.00 No apostrophe</summary>
        [AreaUnitInfo(AreaUnit.SquareFoot, "ft²", 2)]
        Inch = 109,

        /// <summary> [ft²] Imperial 32nds</summary>
        [AreaUnitInfo(AreaUnit.SquareFoot, "ft²", 2)]
        Inch32Th = 110,

        /// <summary> [ft²] Imperial 16ths</summary>
        [AreaUnitInfo(AreaUnit.SquareFoot, "ft²", 2)]
        Inch16Th = 111,

        /// <summary> [ft²] Imperial 8ths</summary>
        [AreaUnitInfo(AreaUnit.SquareFoot, "ft²", 2)]
        Inch8Th = 112,

        /// <summary> [ft²] Imperial 4ths</summary>
        [AreaUnitInfo(AreaUnit.SquareFoot, "ft²", 2)]
        Inch4Th = 113,

        /// <summary> [yd²] Imperial Yards Decimal </summary>
        [AreaUnitInfo(AreaUnit.SquareYard, "yd²", 3)]
        Yard = 114,

        /// <summary> [m²]  Meter (10th in m) </summary>
        [AreaUnitInfo(AreaUnit.SquareMeter, "m²", 1)]
        Meter10Th = 115,

        /// <summary> [m²]  Meter (in m)  </summary>
        [AreaUnitInfo(AreaUnit.SquareMeter, "m²", 0)]
        Meter = 116,

        /// <summary> [ft²]  International Feet 10th (in feet) </summary>
        [AreaUnitInfo(AreaUnit.SquareFoot, "ft²", 1)]
        Feet10Th = 117,

        /// <summary> [ft²]  Feet(in feet)(e4/281) </summary>
        [AreaUnitInfo(AreaUnit.SquareFoot, "ft²", 0)]
        Feet2 = 118,

        /// <summary> [mm²]  Millimetre (in mm)</summary>
        [AreaUnitInfo(AreaUnit.SquareMillimeter, "mm²", 0)]
        Mm = 119,

        /// <summary> [in²]  Inch (in in)</summary>
        [AreaUnitInfo(AreaUnit.SquareInch, "in²", 2)]
        Inch2 = 120,

        /// <summary> [in²]  Inch 10th (in in)</summary>
        [AreaUnitInfo(AreaUnit.SquareInch, "in²", 1)]
        Inch10Th = 121,

        /// <summary> [in²]  Inch Intern.(e4/211) (in m)</summary>
        [AreaUnitInfo(AreaUnit.SquareInch, "in²", 0)]
        Inch3 = 122
    }
}
