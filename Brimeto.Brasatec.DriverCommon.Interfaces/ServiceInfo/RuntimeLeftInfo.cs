namespace Brimeto.Brasatec.DriverCommon.Interfaces.ServiceInfo
{
  using System;
  using Brimeto.Brasatec;
  using Brimeto.Brasatec.Interfaces.ServiceInfo;

  /// <summary>
  /// Represents the instrument runtime left before next service is suggested.
  /// </summary>
  public class RuntimeLeftInfo : IRuntimeLeftInfo
  {
    /// <summary>
    /// Defaults to TimeSpan.Zero and accepts any value, negative included.
    /// </summary>
    private TimeSpan value;

    /// <summary>
    /// Gets or sets the runtime value left.
    /// </summary>
    public TimeSpan Value 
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
        return ServiceInfoType.RuntimeLeft;
      } 
    }
  }
}
