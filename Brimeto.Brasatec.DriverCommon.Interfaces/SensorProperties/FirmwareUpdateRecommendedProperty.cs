namespace Brimeto.Brasatec.DriverCommon.Interfaces.SensorProperties
{
  using Brimeto.Brasatec;
  using Brimeto.Brasatec.Interfaces.SensorProperties;

    /// <summary>
  /// Represents the property FirmwareUpdateRecommended.
  /// </summary>
  public class FirmwareUpdateRecommendedProperty : IFirmwareUpdateRecommendedProperty
  {
    /// <summary>
    /// Defaults to false until set.
    /// </summary>
    private bool value;

    /// <summary>
    /// Gets or sets the sensor property flag value.
    /// </summary>
    public bool Value 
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
        // Constant tag that BrasatecSensorPropertiesBase matches on when looking this property up by
        // type.
        return SensorPropertyType.FirmwareUpdateRecommended;
      } 
    }
  }
}
