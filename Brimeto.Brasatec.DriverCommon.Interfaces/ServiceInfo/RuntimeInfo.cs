namespace Brimeto.Brasatec.DriverCommon.Interfaces.ServiceInfo
{
  using System;
  using Brimeto.Brasatec;
  using Brimeto.Brasatec.Interfaces.ServiceInfo;

  /// <summary>
  /// Represents the total runtime since last service.
  /// </summary>
  public class RuntimeInfo : IRuntimeInfo
  {
    /// <summary>
    /// Defaults to TimeSpan.Zero until set, and no sign or range check is made.
    /// </summary>
    private TimeSpan value;

    /// <summary>
    /// Gets or sets the runtime value.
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
    /// Gets Service Runtime Info type.
    /// </summary>
    public ServiceInfoType ServiceInfoType 
    { 
      get 
      {
        // Constant tag that the lookups in BrasatecServiceInfoBase compare against.
        return ServiceInfoType.Runtime;
      } 
    }
  }
}
