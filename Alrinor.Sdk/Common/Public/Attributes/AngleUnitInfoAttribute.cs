using System;
using System.Runtime.InteropServices;

namespace Alrinor.Sdk.Common.Public.Attributes
{
  /// <summary>
  /// Units data for angles.
  /// </summary>
  [ComVisible(true)]
  public class AngleUnitInfoAttribute:Attribute
  {
    /// <summary>Constructor.</summary>
    /// <param name="baseUnitCode">Base unit code.</param>
    /// <param name="precision">Precision.</param>
    public AngleUnitInfoAttribute(string baseUnitCode, byte precision = 2)
    {
      // Read by MeasuredAngleValue as the display unit text.
      BaseUnitCode = baseUnitCode;
      // Decimal places used when rounding and printing angles; the default is 2.
      Precision = precision;
    }

    /// <summary>
    /// Base unit code.
    /// </summary>
    public string BaseUnitCode;

    /// <summary>
    /// Measurement precision.
    /// </summary>
    public byte Precision;
  }
}
