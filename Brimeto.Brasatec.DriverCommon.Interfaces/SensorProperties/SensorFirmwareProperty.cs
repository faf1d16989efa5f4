namespace Brimeto.Brasatec.DriverCommon.Interfaces.SensorProperties
{
  using Brimeto.Brasatec;
  using Brimeto.Brasatec.Interfaces.SensorProperties;

  /// <summary>
  /// Represents the sensor property type SensorFirmware.
  /// </summary>
  public class SensorFirmwareProperty : ISensorFirmwareProperty
  {
    /// <summary>
    /// Null until set; the setter accepts null and empty strings alike.
    /// </summary>
    private string value;

    /// <summary>
    /// Gets or sets the sensor property value.
    /// </summary>
    public string Value 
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
        return SensorPropertyType.Firmware;
      } 
    }
  }
}
