namespace Brimeto.Brasatec.DriverCommon.Interfaces.SensorProperties
{
  using System;
  using System.Collections.Generic;
  using System.Linq;
  using Brimeto.Brasatec;
  using Brimeto.Brasatec.Interfaces;
  using Brimeto.Brasatec.Interfaces.SensorProperties;

  /// <summary>
  /// Provides implementation of sensor properties
  /// </summary>
  public abstract class BrasatecSensorPropertiesBase : IBrasatecSensorProperties
  {
    /// <summary>
    /// Gets the sensor properties
    /// </summary>
    protected abstract IEnumerable<ISensorProperty> Properties { get; }

    /// <summary>
    /// Gets service information. The type is defined in method template parameter.
    /// </summary>
    /// <typeparam name="TSensorProperty">Type of sensor property</typeparam>
    /// <param name="sensorPropertyType">Type of sensor property.</param>
    /// <returns>Requested information or null</returns>
    public virtual TSensorProperty GetProperty<TSensorProperty>(SensorPropertyType<TSensorProperty> sensorPropertyType)
        where TSensorProperty : class, ISensorProperty
    {
      // Gives null when no entry has this tag or when the matching entry is not a TSensorProperty;
      // throws InvalidOperationException when two entries share the tag.
      return this.Properties.SingleOrDefault(
        p => p.SensorPropertyType == sensorPropertyType) as TSensorProperty;
    }

    /// <summary>
    /// Gets service information. The type is defined in template parameters.
    /// </summary>
    /// <typeparam name="TSensorProperty">Type of service information</typeparam>
    /// <returns>Requested information or null</returns>
    public virtual TSensorProperty GetProperty<TSensorProperty>()
        where TSensorProperty : class, ISensorProperty
    {
      // Matches on the runtime class, so a subclass instance counts too; two matches throw rather
      // than return the first.
      return this.Properties.SingleOrDefault(p => p is TSensorProperty) as TSensorProperty;
    }

    /// <summary>
    /// Is specified service information supported by the device?
    /// </summary>
    /// <param name="sensorPropertyType">The sensor property type.</param>
    /// <returns>True if supported.</returns>
    public virtual bool HasProperty(SensorPropertyType sensorPropertyType)
    {
      // Any stops at the first match, so it reports true even where GetProperty would throw on
      // duplicates.
      return this.Properties.Any(p => p.SensorPropertyType == sensorPropertyType);
    }

    /// <summary>
    /// Gets service information. The type is defined as a parameter <paramref name="sensorPropertyType"/>.
    /// </summary>
    /// <returns>Requested information or null</returns>
    public virtual ISensorProperty GetProperty(SensorPropertyType sensorPropertyType)
    {
      // Gives null for an absent type and throws if the type is listed more than once.
      return this.Properties.SingleOrDefault(p => p.SensorPropertyType == sensorPropertyType);
    }

    /// <summary>
    /// Begins to get specified sensor property.
    /// </summary>
    /// <typeparam name="TSensorProperty">Type of service information.</typeparam>
    /// <param name="callback">The method to be called when the operation is completed.</param>
    /// <param name="state">A user-defined object that qualifies or contains information about an asynchronous operation.</param>
    /// <returns>An <see cref="IAsyncResult"/>.</returns>
    public virtual IAsyncResult BeginGetProperty<TSensorProperty>(AsyncCallback callback, object state)
        where TSensorProperty : class, ISensorProperty
    {
      // Uses the class-based lookup, so its null and duplicate rules apply to the async result.
      return AsyncHelper.BeginMethod(this.GetProperty<TSensorProperty>, callback, state);
    }

    /// <summary>
    /// Begins to get specified sensor property.
    /// </summary>
    /// <typeparam name="TSensorProperty">Type of service information.</typeparam>
    /// <param name="callback">The method to be called when the operation is completed.</param>
    /// <returns>An <see cref="IAsyncResult"/>.</returns>
    public virtual IAsyncResult BeginGetProperty<TSensorProperty>(AsyncCallback callback)
        where TSensorProperty : class, ISensorProperty
    {
      // Passes a null state object to the full overload.
      return this.BeginGetProperty<TSensorProperty>(callback, null);
    }
    
    /// <summary>
    /// Asynchronously gets the specified sensor property.
    /// </summary>
    /// <typeparam name="TSensorProperty">Type of service information.</typeparam>
    /// <param name="asyncResult">The reference to the pending asynchronous request to finish.</param>
    /// <returns>An <see cref="ISensorProperty"/>.</returns>
    public virtual TSensorProperty EndGetProperty<TSensorProperty>(IAsyncResult asyncResult)
        where TSensorProperty : class, ISensorProperty
    {
      // Must get an IAsyncResult from BeginGetProperty with the same TSensorProperty.
      return AsyncHelper.EndMethod<TSensorProperty>(asyncResult);
    }

    #region IBrasatecInterface Members

    /// <summary>
    /// Gets the type of this interface
    /// </summary>
    public Brimeto.Brasatec.InterfaceType InterfaceType
    {
      // Constant; identifies this object as the sensor properties interface.
      get { return Brimeto.Brasatec.Interfaces.InterfaceType.SensorProperties; }
    }

    #endregion
  }
}
