namespace Brimeto.Brasatec.DriverCommon.Interfaces.ServiceInfo
{
  using System;
  using Brimeto.Brasatec;
  using Brimeto.Brasatec.Interfaces.ServiceInfo;

  /// <summary>
  /// Represents the first date when a service is required.
  /// </summary>
  public class NextServiceDateInfo : INextServiceDateInfo
  {
    /// <summary>
    /// Defaults to DateTime.MinValue until set; nothing here tells an unset date from a real one.
    /// </summary>
    private DateTime value;

    /// <summary>
    /// Gets or sets the next service date value.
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
    /// Gets Service Runtime Info type.
    /// </summary>
    public ServiceInfoType ServiceInfoType 
    { 
      get 
      {
        // Constant tag that BrasatecServiceInfoBase matches on when looking this entry up by type.
        return ServiceInfoType.NextServiceDate;
      } 
    }
  }
}
