/*
 * Wraps a native satellite-control object so managed code can register satellite update listeners,
 * query and build satellite mask parameters, read and set the mask, start and stop streaming,
 * enable single satellites and reset tracking. Each instance method passes its own native pointer
 * and the converted arguments to a NativeBindings function. It then rethrows any exception that
 * the native call left in PendingException. Instances come from getBrasatecSatellites, and Dispose
 * frees the native object only when this proxy owns it.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {
  using System;
public class IBrasatecSatellitesProxy : Brimeto.Brasatec.DriverProxy.Common.Wrapper.IBrasatecInterfaceProxy {
  /// <summary>
  /// Native pointer of the derived object. HandleRef keeps this proxy reachable while a native call
  /// that receives it runs. Dispose resets it to a zero handle.
  /// </summary>
  private System.Runtime.InteropServices.HandleRef swigCPtr;

  /// <summary>
  /// The base class gets the pointer converted by IBrasatecSatellites_SWIGUpcast, while this class
  /// keeps the unconverted one for its own calls. cMemoryOwn decides whether Dispose may delete the
  /// native object.
  /// </summary>
  internal IBrasatecSatellitesProxy(IntPtr cPtr, bool cMemoryOwn) : base(global::App.Gnss.NativeBindings.IBrasatecSatellites_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new System.Runtime.InteropServices.HandleRef(this, cPtr);
  }

  /// <summary>
  /// A null proxy maps to a zero handle instead of throwing.
  /// </summary>
  internal static System.Runtime.InteropServices.HandleRef GetHandleRef(IBrasatecSatellitesProxy obj) {
    return (obj == null) ? new System.Runtime.InteropServices.HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  /// <summary>
  /// Runs Dispose if the caller never did, so an owned native object is still deleted.
  /// </summary>
  ~IBrasatecSatellitesProxy() {
    Dispose();
  }


  /// <summary>
  /// Runs under lock(this). Ownership is cleared before the native delete and the handle is zeroed
  /// afterwards, so a second call, such as the finalizer after an explicit Dispose, neither deletes
  /// again nor uses a freed pointer. A non-owning proxy only drops its handle. The base is disposed
  /// last.
  /// </summary>
  public override void Dispose() {

    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          global::App.Gnss.NativeBindings.delete_IBrasatecSatellites(swigCPtr);
        }
        swigCPtr = new System.Runtime.InteropServices.HandleRef(null, IntPtr.Zero);
      }
      System.GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  /// <summary>
  /// Identity is the native address, so two distinct proxies of this type that wrap the same native
  /// object are equal. Null or any other type gives false.
  /// </summary>
  public  override bool Equals(object obj) {
    bool equal = false;
    if (obj is IBrasatecSatellitesProxy) {
      equal = (this.swigCPtr.Handle.ToInt64() == ((IBrasatecSatellitesProxy)obj).swigCPtr.Handle.ToInt64());
    }
    return equal;
  }


  /// <summary>
  /// Truncates the 64-bit address to int, so 0x1_0000_0040 hashes to 0x40. Equal proxies share an
  /// address and therefore a hash.
  /// </summary>
  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }
  public virtual void addSatelliteUpdateListener(ISatelliteUpdateListenerProxy listener) {
    global::App.Gnss.NativeBindings.IBrasatecSatellites_addSatelliteUpdateListener(swigCPtr, ISatelliteUpdateListenerProxy.GetCPtr(listener));
    // Errors are recorded on the native side rather than thrown across the boundary, and they are
    // taken and rethrown here once the call has returned.
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
  }

  public virtual void removeSatelliteUpdateListener(ISatelliteUpdateListenerProxy listener) {
    global::App.Gnss.NativeBindings.IBrasatecSatellites_removeSatelliteUpdateListener(swigCPtr, ISatelliteUpdateListenerProxy.GetCPtr(listener));
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
  }

  public virtual SatelliteMaskParameterTypeVector listSupportedSatelliteMaskParameterTypes() {
    // The vector is wrapped with ownership false, so disposing it leaves the native storage alone.
    SatelliteMaskParameterTypeVector ret = new SatelliteMaskParameterTypeVector(global::App.Gnss.NativeBindings.IBrasatecSatellites_listSupportedSatelliteMaskParameterTypes(swigCPtr), false);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual bool isSupported(SatelliteMaskParameterTypeProxy type) {
    // The enum goes over as its int value. This overload and the SatelliteTypeProxy one call
    // separate native functions.
    bool ret = global::App.Gnss.NativeBindings.IBrasatecSatellites_isSupported__SWIG_0(swigCPtr, (int)type);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual ISatelliteMaskParameterProxy createSatelliteMaskParameter(SatelliteMaskParameterTypeProxy satelliteMaskParameterType) {
    IntPtr cPtr = global::App.Gnss.NativeBindings.IBrasatecSatellites_createSatelliteMaskParameter(swigCPtr, (int)satelliteMaskParameterType);
    // A zero pointer becomes null. Otherwise the new proxy owns the native parameter, so its
    // Dispose or finalizer deletes it.
    ISatelliteMaskParameterProxy ret = (cPtr == IntPtr.Zero) ? null : new ISatelliteMaskParameterProxy(cPtr, true);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual SatelliteMaskProxy getSatelliteMask() {
    IntPtr cPtr = global::App.Gnss.NativeBindings.IBrasatecSatellites_getSatelliteMask(swigCPtr);
    // Unlike createSatelliteMaskParameter, this proxy does not own the mask, and disposing it does
    // not delete it.
    SatelliteMaskProxy ret = (cPtr == IntPtr.Zero) ? null : new SatelliteMaskProxy(cPtr, false);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void setSatelliteMask(SatelliteMaskProxy satelliteMask) {
    global::App.Gnss.NativeBindings.IBrasatecSatellites_setSatelliteMask(swigCPtr, SatelliteMaskProxy.GetCPtr(satelliteMask));
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
  }

  public virtual void startSatelliteStreaming() {
    global::App.Gnss.NativeBindings.IBrasatecSatellites_startSatelliteStreaming(swigCPtr);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
  }

  public virtual void stopSatelliteStreaming() {
    global::App.Gnss.NativeBindings.IBrasatecSatellites_stopSatelliteStreaming(swigCPtr);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
  }

  public virtual void setSatelliteEnabled(ISatelliteProxy satellite, bool enabled) {
    global::App.Gnss.NativeBindings.IBrasatecSatellites_setSatelliteEnabled(swigCPtr, ISatelliteProxy.GetCPtr(satellite), enabled);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
  }

  public virtual SatelliteTypeVector listSupportedSatelliteTypes() {
    SatelliteTypeVector ret = new SatelliteTypeVector(global::App.Gnss.NativeBindings.IBrasatecSatellites_listSupportedSatelliteTypes(swigCPtr), false);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual bool isSupported(SatelliteTypeProxy satelliteType) {
    bool ret = global::App.Gnss.NativeBindings.IBrasatecSatellites_isSupported__SWIG_1(swigCPtr, (int)satelliteType);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void resetSatelliteTracking() {
    global::App.Gnss.NativeBindings.IBrasatecSatellites_resetSatelliteTracking(swigCPtr);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
  }

  /// <summary>
  /// Asks native code for this interface on the object behind iObj, and a zero pointer yields null.
  /// The result is non-owning, so its Dispose only clears its handle.
  /// </summary>
  public static IBrasatecSatellitesProxy getBrasatecSatellites(Brimeto.Brasatec.DriverProxy.Common.Wrapper.IBrasatecInterfaceProxy iObj) {
    IntPtr cPtr = global::App.Gnss.NativeBindings.getBrasatecSatellites(Brimeto.Brasatec.DriverProxy.Common.Wrapper.IBrasatecInterfaceProxy.getCPtr(iObj));
    IBrasatecSatellitesProxy ret = (cPtr == IntPtr.Zero) ? null : new IBrasatecSatellitesProxy(cPtr, false);
    if (global::App.Gnss.NativeBindings.PendingException.HasPendingException) throw global::App.Gnss.NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}
}
