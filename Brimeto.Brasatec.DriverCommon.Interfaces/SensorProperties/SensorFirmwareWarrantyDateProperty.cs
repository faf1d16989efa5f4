namespace Brimeto.Brasatec.DriverCommon.Interfaces.SensorProperties
{
  using System;
  using Brimeto.Brasatec;
  using Brimeto.Brasatec.Interfaces.SensorProperties;

  /// <summary>
  /// Represents the sensor property type SensorFirmwareWarrantyDate.
  /// </summary>
  public class SensorFirmwareWarrantyDateProperty : ISensorFirmwareWarrantyDateProperty
  {
    /// <summary>
    /// Defaults to DateTime.MinValue until set; no unset state is kept apart from it.
    /// </summary>
    private DateTime value;

    /// <summary>
    /// Gets or sets the sensor property value.
    /// </summary>
    public DateTime Value 
    { 
      get 
      { 
          return this.value; 
      }

      set 
      {
          this.value = value;
      }
    }

    /// <summary>
    /// Gets the sensor property type.
    /// </summary>
    public SensorPropertyType SensorPropertyType 
    { 
      get 
      {
        // Constant tag that the property lookups compare against.
        return SensorPropertyType.FirmwareWarrantyDate;
      } 
    }
  }
}
