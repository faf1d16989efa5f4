/*
 * Managed handle to a native reference system that exposes its numeric id, ISO id, global EPSG id,
 * name, epoch and tectonic plate through native getters. Each getter calls the binding with the
 * held pointer and, if the binding layer recorded a native error, throws it instead of returning
 * the value. The native object is deleted on Dispose or finalization only when this wrapper was
 * created as its owner. The proxies that getReferenceSystem returns are created non-owning.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {
using System;
using System.Web;
using System.Windows;


using Brimeto.Brasatec.DriverProxy.Common.Windows;
using App.Gnss;
using System;
using System.Runtime.InteropServices;

public class IReferenceSystemProxy : IDisposable {
  private HandleRef swigCPtr;
  /// <summary>
  /// Tells whether Dispose must delete the native object. It is cleared on the first delete, so the
  /// delete happens at most once.
  /// </summary>
  protected bool swigCMemOwn;

  internal IReferenceSystemProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetHandleRef(IReferenceSystemProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IReferenceSystemProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      // The lock on this instance serializes concurrent Dispose calls, so the ownership check and
      // its reset happen as one step.
      if(swigCPtr.Handle != IntPtr.Zero && swigCMemOwn) {
        swigCMemOwn = false;
        NativeBindings.delete_IReferenceSystemProxy(swigCPtr);
      }
      // The pointer is reset whether or not the object was owned, so the wrapper no longer refers
      // to the native object after disposal. The finalizer is then suppressed.
      swigCPtr = new HandleRef(null, IntPtr.Zero);
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) {
    return (obj is IReferenceSystemProxy) && ((IReferenceSystemProxy)obj).swigCPtr.Handle == swigCPtr.Handle;
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual int getId() {
    int ret = NativeBindings.IReferenceSystemProxy_getId(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual string getName() {
    string ret = NativeBindings.IReferenceSystemProxy_getName(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual double getEpoch() {
    double ret = NativeBindings.IReferenceSystemProxy_getEpoch(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual int getISOId() {
    int ret = NativeBindings.IReferenceSystemProxy_getISOId(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual int getGlobalEpsgId() {
    int ret = NativeBindings.IReferenceSystemProxy_getGlobalEpsgId(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual TectonicPlateProxy getTectonicPlate() {
    // The native result is converted to TectonicPlateProxy by a direct cast, with no check of the
    // value here.
    TectonicPlateProxy ret = (TectonicPlateProxy)NativeBindings.IReferenceSystemProxy_getTectonicPlate(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
