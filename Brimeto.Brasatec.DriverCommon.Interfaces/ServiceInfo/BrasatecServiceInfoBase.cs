namespace Brimeto.Brasatec.DriverCommon.Interfaces.ServiceInfo
{
  using System;
  using System.Collections.Generic;
  using System.Linq;
  using Brimeto.Brasatec;
  using Brimeto.Brasatec.Interfaces;
  using Brimeto.Brasatec.Interfaces.ServiceInfo;

  /// <summary>
  /// Provides implementation of service information
  /// </summary>
  public abstract class BrasatecServiceInfoBase : IBrasatecServiceInfo
  {
    /// <summary>
    /// Gets serviceInfos
    /// </summary>
    protected abstract IEnumerable<IServiceInfo> ServiceInfos { get; }

    /// <summary>
    /// Gets service information.
    /// </summary>
    /// <param name="type">Type of information</param>
    /// <returns>Requested information</returns>
    public virtual IServiceInfo GetInfo(ServiceInfoType type)
    {
      // SingleOrDefault returns null when no entry has this type and throws
      // InvalidOperationException when two do, so a subclass must list each type once at most.
      return this.ServiceInfos.SingleOrDefault(i => i.ServiceInfoType == type);
    }

    /// <summary>
    /// Gets service information. The type is defined as a parameter <paramref name="serviceInfoType"/>.
    /// </summary>
    /// <typeparam name="TServiceInfo">Type of service information</typeparam>
    /// <param name="serviceInfoType">Type of service information</param>
    /// <returns>Requested information or null</returns>
    public virtual TServiceInfo GetInfo<TServiceInfo>(ServiceInfoType<TServiceInfo> serviceInfoType)
       where TServiceInfo : class, IServiceInfo
    {
      // Matches on the tag, then casts with as, so an entry whose tag matches but whose class is
      // not TServiceInfo gives null rather than an exception.
      return this.ServiceInfos.SingleOrDefault(
        i => i.ServiceInfoType == serviceInfoType) as TServiceInfo;
    }

    /// <summary>
    /// Gets service information. The type is defined in template parameters.
    /// </summary>
    /// <typeparam name="TServiceInfo">Type of service information</typeparam>
    /// <returns>Requested information or null</returns>
    public virtual TServiceInfo GetInfo<TServiceInfo>()
        where TServiceInfo : class, IServiceInfo
    {
      // Matches on the runtime class, not the tag, so two entries of the same class throw even if
      // their tags differ.
      return this.ServiceInfos.OfType<TServiceInfo>().SingleOrDefault();
    }

    /// <summary>
    /// Is specified service runtime information type supported by the device?
    /// </summary>
    /// <param name="serviceInfoType">Service information type.</param>
    /// <returns>True if supported.</returns>
    public virtual bool HasInfo(ServiceInfoType serviceInfoType)
    {
      // Any stops at the first match, so this reports true where GetInfo would throw on
      // duplicates.
      return this.ServiceInfos.Any(p => p.ServiceInfoType == serviceInfoType);
    }

    /// <summary>
    /// Begins to get specified service information.
    /// </summary>
    /// <typeparam name="TServiceInfo">Type of service information.</typeparam>
    /// <param name="serviceInfoType">Service information type.</param>
    /// <param name="callback">The method to be called when the operation is completed.</param>
    /// <param name="state">A user-defined object that qualifies or contains information about an asynchronous operation.</param>
    /// <returns>An <see cref="IAsyncResult"/>.</returns>
    public virtual IAsyncResult BeginGetInfo<TServiceInfo>(ServiceInfoType<TServiceInfo> serviceInfoType, AsyncCallback callback, object state)
        where TServiceInfo : class, IServiceInfo
    {
      // The lookup runs through AsyncHelper; the result comes back through EndGetInfo with the
      // same TServiceInfo.
      return AsyncHelper.BeginMethod(this.GetInfo, serviceInfoType, callback, state);
    }

    /// <summary>
    /// Begins to get specified service information.
    /// </summary>
    /// <typeparam name="TServiceInfo">Type of service information.</typeparam>
    /// <param name="serviceInfoType">Service information type.</param>
    /// <param name="callback">The method to be called when the operation is completed.</param>
    /// <returns>An <see cref="IAsyncResult"/>.</returns>
    public virtual IAsyncResult BeginGetInfo<TServiceInfo>(ServiceInfoType<TServiceInfo> serviceInfoType, AsyncCallback callback)
        where TServiceInfo : class, IServiceInfo
    {
      // Passes a null state object to the full overload.
      return this.BeginGetInfo(serviceInfoType, callback, null);
    }

    /// <summary>
    /// Asynchronously gets specified service information.
    /// </summary>
    /// <typeparam name="TServiceInfo">Type of service information.</typeparam>
    /// <param name="callback">The method to be called when the operation is completed.</param>
    /// <param name="state">A user-defined object that qualifies or contains information about an asynchronous operation.</param>
    /// <returns>An <see cref="IAsyncResult"/>.</returns>
    public virtual IAsyncResult BeginGetInfo<TServiceInfo>(AsyncCallback callback, object state)
        where TServiceInfo : class, IServiceInfo
    {
      // Uses the class-based lookup, so its duplicate and null rules apply here too.
      return AsyncHelper.BeginMethod(this.GetInfo<TServiceInfo>, callback, state);
    }

    /// <summary>
    /// Begins to get specified service information.
    /// </summary>
    /// <typeparam name="TServiceInfo">Type of service information.</typeparam>
    /// <param name="callback">The method to be called when the operation is completed.</param>
    /// <returns>An <see cref="IAsyncResult"/>.</returns>
    public virtual IAsyncResult BeginGetInfo<TServiceInfo>(AsyncCallback callback)
        where TServiceInfo : class, IServiceInfo
    {
      // Passes a null state object to the full overload.
      return this.BeginGetInfo<TServiceInfo>(callback, null);
    }

    /// <summary>
    /// Asynchronously gets specified service information.
    /// </summary>
    /// <typeparam name="TServiceInfo">Type of service information.</typeparam>
    /// <param name="asyncResult">The reference to the pending asynchronous request to finish.</param>
    /// <returns>An <see cref="IServiceInfo"/>.</returns>
    public virtual TServiceInfo EndGetInfo<TServiceInfo>(IAsyncResult asyncResult)
        where TServiceInfo : class, IServiceInfo
    {
      // Must get an IAsyncResult from one of the BeginGetInfo overloads with the same
      // TServiceInfo.
      return AsyncHelper.EndMethod<TServiceInfo>(asyncResult);
    }

    #region IBrasatecInterface Members

    /// <summary>
    /// Gets the type of this interface
    /// </summary>
    public Brimeto.Brasatec.InterfaceType InterfaceType
    {
      // Constant; identifies this object as the service info interface.
      get { return Brimeto.Brasatec.Interfaces.InterfaceType.ServiceInfo; }
    }

    #endregion
  }
}
