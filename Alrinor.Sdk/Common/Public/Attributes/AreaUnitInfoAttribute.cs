using System;
using System.Runtime.InteropServices;
using UnitsNet.Units;

namespace Alrinor.Sdk.Common.Public.Attributes
{
  /// <summary>
  /// Units data for areas.
  /// </summary>
  [ComVisible(true)]
  public class AreaUnitInfoAttribute:Attribute
  {
    /// <summary>Constructor.</summary>
    /// <param name="baseUnit">Base unit code.</param>
    /// <param name="baseUnitCode">Formatted base unit code.</param>
    /// <param name="precision">Precision.</param>
    public AreaUnitInfoAttribute(AreaUnit baseUnit, string baseUnitCode, byte precision = 2)
    {
      // UnitsNet target unit used for the conversion from square metres.
      BaseUnit = baseUnit;
      // Display text appended after the number by ToString.
      BaseUnitCode = baseUnitCode;
      // Decimal places used when rounding and printing; the default is 2.
      Precision = precision;
    }

    /// <summary>
    /// Base unit.
    /// </summary>
    public AreaUnit BaseUnit;

    /// <summary>
    /// Formatted base unit code.
    /// </summary>
    public string BaseUnitCode;

    /// <summary>
    /// Measurement precision.
    /// </summary>
    public byte Precision;
  }
}
