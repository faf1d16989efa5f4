/*
 * Holds a handle to a native antenna and forwards each query or update to the matching
 * NativeBindings function. After every native call, the accessor checks for an exception recorded
 * by the native side and rethrows it, so a failure surfaces before any result is used. swigCMemOwn
 * tracks ownership: only an owning wrapper deletes the native object, either in Dispose or when
 * the finalizer runs.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {
using System;
using System.Runtime.InteropServices;
using App.Gnss;

public class IAntennaProxy : IDisposable {
  private HandleRef swigCPtr;
  /// <summary>
  /// Protected so that a derived wrapper's Dispose can clear it before deleting through its own
  /// delete call; this level then skips deleting the same object a second time.
  /// </summary>
  protected bool swigCMemOwn;

  internal IAntennaProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    // HandleRef ties this wrapper to the pointer, which keeps the object alive for the length of
    // each native call made with it.
    swigCPtr = new HandleRef(this, cPtr);
  }

  /// <summary>
  /// A null wrapper maps to a zero handle, so the native side receives a null pointer instead of a
  /// NullReferenceException being raised here.
  /// </summary>
  internal static HandleRef GetHandleRef(IAntennaProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IAntennaProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_IAntennaProxy(swigCPtr);
        }
        // Zeroing the handle makes any repeated Dispose call skip the deletion.
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is IAntennaProxy) {
      equal = (((IAntennaProxy)obj).swigCPtr.Handle.ToInt64() == this.swigCPtr.Handle.ToInt64());
    }
    return equal;
  }

  public override int GetHashCode() {
    // Wrappers over the same native address are Equal and hash alike; the cast keeps only the low
    // 32 bits of the address.
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual AntennaTypeProxy getType() {
    int ret = NativeBindings.IAntennaProxy_getType(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return (AntennaTypeProxy)ret;
  }

  public virtual int getID() {
    int ret = NativeBindings.IAntennaProxy_getID(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual string getSerialNumber() {
    string ret = NativeBindings.IAntennaProxy_getSerialNumber(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual double getTrueAntennaHeight() {
    double ret = NativeBindings.IAntennaProxy_getTrueAntennaHeight(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual AntennaHeightConfigurationProxy getAntennaHeightConfiguration() {
    IntPtr cPtr = NativeBindings.IAntennaProxy_getAntennaHeightConfiguration(swigCPtr);
    // false means that disposing or finalizing the returned configuration wrapper never deletes
    // the native configuration.
    AntennaHeightConfigurationProxy ret = (cPtr == IntPtr.Zero) ? null : new AntennaHeightConfigurationProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void setAntennaHeightConfiguration(AntennaHeightConfigurationProxy antennaHeightConfiguration) {
    NativeBindings.IAntennaProxy_setAntennaHeightConfiguration(swigCPtr, AntennaHeightConfigurationProxy.GetHandle(antennaHeightConfiguration));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual MeasurementMethodVector listSupportedMeasurementMethods() {
    MeasurementMethodVector ret = new MeasurementMethodVector(NativeBindings.IAntennaProxy_listSupportedMeasurementMethods(swigCPtr), true);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }
}

}
