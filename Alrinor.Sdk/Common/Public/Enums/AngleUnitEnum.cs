namespace Alrinor.Sdk.Common.Public.Enums
{
    using System.Runtime.InteropServices;
    using Attributes;
    using UnitsNet.Units;

    /// <summary>
    /// List of possible angle units and associated information.
    /// </summary>
    [ComVisible(true)]
    public enum AngleUnitEnum : short
    {
        /// <summary> [°][-90..+90] </summary>
        [AngleUnitInfo("°", 2)]
        DegPm90 = 0,

        /// <summary> [°][-180..+180] </summary>
        [AngleUnitInfo("°", 2)]
        DegPm180 = 1,

        /// <summary> [°][0..360] </summary>
        [AngleUnitInfo("°", 2)]
        Deg360 = 2,

        /// <summary> [%][(1:Inf)(-1:-Inf)] </summary>
        [AngleUnitInfo("%", 2)]
        Percent = 3,

        /// <summary> [mm/m][(1000:Inf)(0:-Inf)] </summary>
        [AngleUnitInfo("mm/m", 1)]
        MmM = 4,

        /// <summary> [in/ft] </summary>
        [AngleUnitInfo("in/ft", 2)]
        InFt = 5,

        /// <summary> [°][5]  </summary>
        [AngleUnitInfo("°", 2)]
        DegD5 = 6,

        /// <summary> [rad] </summary>
        [AngleUnitInfo("Radians", 3)]
        RadianDefault = -10
    }
}
