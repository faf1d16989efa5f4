namespace Brimeto.Brasatec.DriverCommon.Interfaces.SensorProperties
{
  using Brimeto.Brasatec;
  using Brimeto.Brasatec.Interfaces.SensorProperties;

  /// <summary>
  /// Represents the sensor property type InstalledMemory.
  /// </summary>
  public class SensorInstalledMemoryProperty : ISensorInstalledMemoryProperty
  {
    /// <summary>
    /// Zero until set; any long is accepted, and the unit is not fixed here.
    /// </summary>
    private long value;

    /// <summary>
    /// Gets or sets the sensor property value.
    /// </summary>
    public long Value 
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
        return SensorPropertyType.InstalledMemory;
      } 
    }
  }
}
