using System;
using System.Runtime.InteropServices;
using UnitsNet.Units;

namespace Alrinor.Sdk.Common.Public.Attributes
{
  /// <summary>
  /// Units data for lengths.
  /// </summary>
  [ComVisible(true)]
  public class LengthUnitInfoAttribute:Attribute
  {
    /// <summary>Constructor.</summary>
    /// <param name="baseUnit">Base unit code.</param>
    /// <param name="baseUnitCode">Formatted base unit code.</param>
    /// <param name="precision">Precision.</param>
    /// <param name="apostrophe">Fractioned: feet and inches with an apostrophe, or inch fractions.</param>
    /// <param name="denominator">Denominator.</param>
    public LengthUnitInfoAttribute(LengthUnit baseUnit, string baseUnitCode, byte precision = 2, bool apostrophe = false, double denominator = 1)
    {
      // UnitsNet target unit used for the conversion from metres. Inch selects the inch-only
      // rounding and fraction paths.
      BaseUnit = baseUnit;
      BaseUnitCode = baseUnitCode;
      // Exposed as Factor; true makes values round and print as fractions.
      Factor = apostrophe;
      // Fraction step handed to the fraction helpers; the default of 1 applies when the value is
      // not fractioned.
      Denominator = denominator;
      // Decimal places used when the value is not fractioned; the default is 2.
      Precision = precision;
    }


    /// <summary>
    /// Base unit.
    /// </summary>
    public LengthUnit BaseUnit;

    /// <summary>
    /// Formatted base unit code.
    /// </summary>
    public string BaseUnitCode;

    /// <summary>
    /// Is quantity value fractioned.
    /// </summary>
    public bool Factor;

    /// <summary>
    /// Value denominator.
    /// </summary>
    public double Denominator;

    /// <summary>
    /// Measurement precision.
    /// </summary>
    public byte Precision;
  }
}
