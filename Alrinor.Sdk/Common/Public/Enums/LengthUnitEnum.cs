namespace Alrinor.Sdk.Common.Public.Enums
{
    using System.Runtime.InteropServices;
    using Attributes;
    using UnitsNet.Units;

    /// <summary>
    /// List of possible length units and associated information.
    /// </summary>
    [ComVisible(true)]
    public enum LengthUnitEnum : short
    {
        /// <summary> [m] Manual entry. </summary>
        [LengthUnitInfo(LengthUnit.Meter, "m", 3, apostrophe: false, denominator: 1d)]
        UnitManual = -1,

        /// <summary> [m] Meters ([mm]). </summary>
        [LengthUnitInfo(LengthUnit.Meter, "m", 3, apostrophe: false, denominator: 1d)]
        MeterMm = 0,

        /// <summary> [m] Meter1/10 mm ([m]). </summary>
        [LengthUnitInfo(LengthUnit.Meter, "m", 4, apostrophe: false, denominator: 1d)]
        MeterMm10Th = 1,

        /// <summary> [m] Meters ([cm]). </summary>
        [LengthUnitInfo(LengthUnit.Meter, "m", 2, apostrophe: false, denominator: 1d)]
        MeterCm = 2,

        /// <summary> [mm] 1=1/10 mm ([mm]). </summary>
        [LengthUnitInfo(LengthUnit.Millimeter, "mm", 1, apostrophe: false, denominator: 1d)]
        Mm10Th = 3,

        /// <summary> [ft] Feet with decimals  ([ft]). </summary>
        [LengthUnitInfo(LengthUnit.Foot, "ft", 2, apostrophe: false, denominator: 1d)]
        Feet = 4,

        /// <summary> [ft] Feet and inch fractions 1/32 ([ft]). </summary>
        [LengthUnitInfo(LengthUnit.Foot, "ft", 2, apostrophe: true, denominator: 32d)]
        Ftin32ThApo = 5,

        /// <summary> [ft] Feet and inch fractions 1/16 ([ft]). </summary>
        [LengthUnitInfo(LengthUnit.Foot, "ft", 2, apostrophe: true, denominator: 16d)]
        Ftin16ThApo = 6,

        /// <summary> [ft] Feet and inch fractions 1/8 ([ft]). </summary>
        [LengthUnitInfo(LengthUnit.Foot, "ft", 2, apostrophe: true, denominator: 8d)]
        Ftin8ThApo = 7,

        /// <summary> [ft] Feet and inch fractions 1/4 ([ft]). </summary>
        [LengthUnitInfo(LengthUnit.Foot, "ft", 2, apostrophe: true, denominator: 4d)]
        Ftin4ThApo = 8,

        /// <summary> [in] Inch with decimals no apostrophe ([in]). </summary>
        [LengthUnitInfo(LengthUnit.Inch, "in", 2, apostrophe: false, denominator: 1d)]
        Inch = 9,

        /// <summary> [in] Inch fractions 1/32 ([in]). </summary>
        [LengthUnitInfo(LengthUnit.Inch, "in", 2, apostrophe: true, denominator: 32d)]
        Inch32Th = 10,

        /// <summary> [in] Inch fractions 1/16 ([in]). </summary>
        [LengthUnitInfo(LengthUnit.Inch, "in", 2, apostrophe: true, denominator: 16d)]
        Inch16Th = 11,

        /// <summary> [in] Inch fractions 1/8 ([in]). </summary>
        [LengthUnitInfo(LengthUnit.Inch, "in", 2, apostrophe: true, denominator: 8d)]
        Inch8Th = 12,

        /// <summary> [in] Inch fractions 1/4 ([in]). </summary>
        [LengthUnitInfo(LengthUnit.Inch, "in", 2, apostrophe: true, denominator: 4d)]
        Inch4Th = 13,

        /// <summary> [yd] Imperial yards decimal ([yd]). </summary>
        [LengthUnitInfo(LengthUnit.Yard, "yd", 3, apostrophe: false, denominator: 1d)]
        Yard = 14,

        /// <summary> [m] Metre 10th ([m]). </summary>
        [LengthUnitInfo(LengthUnit.Meter, "m", 1, apostrophe: false, denominator: 1d)]
        Meter10Th = 15,

        /// <summary> [m] Metre ([m]).   </summary>
        [LengthUnitInfo(LengthUnit.Meter, "m", 0, apostrophe: false, denominator: 1d)]
        Meter = 16,

        /// <summary> [ft] International feet 10th ([ft]). </summary>
        [LengthUnitInfo(LengthUnit.Foot, "ft", 1, apostrophe: false, denominator: 1d)]
        Feet10Th = 17,

        /// <summary> [ft] Feet (Ref EN ISO 80000-3 e4/281) ([ft]). </summary>
        [LengthUnitInfo(LengthUnit.Foot, "ft", 0, apostrophe: false, denominator: 1d)]
        Feet2 = 18,

        /// <summary> [mm] Millimetres ([mm]).  </summary>
        [LengthUnitInfo(LengthUnit.Millimeter, "mm", 0, apostrophe: false, denominator: 1d)]
        Mm = 19,

        /// <summary> [in] Inch (Ref EN ISO 80000-3 e4/211) ([in]). </summary>
        [LengthUnitInfo(LengthUnit.Inch, "in", 2, apostrophe: false, denominator: 1d)]
        Inch2 = 20,

        /// <summary> [in] Inch 10th ([in]).   </summary>
        [LengthUnitInfo(LengthUnit.Inch, "in", 1, apostrophe: false, denominator: 1d)]
        Inch10Th = 21,

        /// <summary> [in] Inch (Ref EN ISO 80000-3 e4/211) ([m]). </summary>
        [LengthUnitInfo(LengthUnit.Inch, "in", 0, apostrophe: false, denominator: 1d)]
        Inch3 = 22
    }
}
