namespace Brimeto.Brasatec.DriverCommon.Interfaces.ServiceInfo
{
  using Brimeto.Brasatec;
  using Brimeto.Brasatec.Interfaces.ServiceInfo;

  /// <summary>
  /// Service required flag.
  /// </summary>
  public class ServiceRequiredInfo : IServiceRequiredInfo
  {
    /// <summary>
    /// Defaults to false until set, so an unset flag reads as no service required.
    /// </summary>
    private bool value;

    /// <summary>
    /// Gets or sets the Service required flag.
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
    /// Gets the type.
    /// </summary>
    public ServiceInfoType ServiceInfoType 
    { 
      get 
      {
        // Constant tag used to find this entry among the service infos.
        return ServiceInfoType.ServiceRequired;
      } 
    }
  }
}
