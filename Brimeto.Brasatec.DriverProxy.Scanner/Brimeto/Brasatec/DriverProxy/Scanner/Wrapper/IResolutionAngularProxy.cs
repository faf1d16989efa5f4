/*
 * Wraps a native angular scan resolution as a subclass of IScanResolutionProxy. It gives access to
 * the interval in radians and to the minimum and maximum resolution as spherical angles. Each
 * getter returns a new SphericalAnglesProxy that owns the native object the call returned, while
 * the setter passes only the native handle of its argument. Every native call is followed by a
 * check that rethrows an exception the native side left pending.
 */
namespace Brimeto.Brasatec.DriverProxy.Scanner.Wrapper {

using System;
using System.Runtime.InteropServices;

public class IResolutionAngularProxy : IScanResolutionProxy {
  private HandleRef swigCPtr;

  /// <summary>
  /// ResolutionAngularProxyUpcast converts the pointer for the base class; this class keeps the
  /// unconverted one for its own native calls.
  /// </summary>
  internal IResolutionAngularProxy(IntPtr cPtr, bool cMemoryOwn) : base(global::Metadata.NativeScanner.ResolutionAngularProxyUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(IResolutionAngularProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IResolutionAngularProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          // Deletes only if this proxy owns the object; the inherited flag is cleared first so
          // base.Dispose will not treat it as owned.
          global::Metadata.NativeScanner.DeleteResolutionAngularProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is IResolutionAngularProxy) {
      IResolutionAngularProxy pObj = (IResolutionAngularProxy)obj;
      // Two proxies are equal when they wrap the same native address, even if they were created
      // separately.
      equal = (pObj.swigCPtr.Handle.ToInt64() == this.swigCPtr.Handle.ToInt64());
    }
    return equal;
  }

  public override int GetHashCode() {
    return (int)this.swigCPtr.Handle.ToInt64();
  }

  public virtual Brimeto.Brasatec.DriverProxy.Common.Wrapper.SphericalAnglesProxy getIntervalInRadian() {
    // Ownership true means this proxy must be disposed or finalized to free the native result;
    // each call produces a separate one.
    Brimeto.Brasatec.DriverProxy.Common.Wrapper.SphericalAnglesProxy ret = new Brimeto.Brasatec.DriverProxy.Common.Wrapper.SphericalAnglesProxy(global::Metadata.NativeScanner.ResolutionAngularProxyGetIntervalInRadian(swigCPtr), true);
    if (global::Metadata.NativeScanner.PendingExceptionState.HasPendingException) throw global::Metadata.NativeScanner.PendingExceptionState.TakePendingException();
    return ret;
  }

  public virtual void setIntervalInRadian(Brimeto.Brasatec.DriverProxy.Common.Wrapper.SphericalAnglesProxy intervalInRadian) {
    // Only the handle of intervalInRadian crosses to native; the proxy is not kept by this object.
    global::Metadata.NativeScanner.ResolutionAngularProxySetIntervalInRadian(swigCPtr, Brimeto.Brasatec.DriverProxy.Common.Wrapper.SphericalAnglesProxy.getCPtr(intervalInRadian));
    if (global::Metadata.NativeScanner.PendingExceptionState.HasPendingException) throw global::Metadata.NativeScanner.PendingExceptionState.TakePendingException();
  }

  public virtual Brimeto.Brasatec.DriverProxy.Common.Wrapper.SphericalAnglesProxy getResolutionMin() {
    Brimeto.Brasatec.DriverProxy.Common.Wrapper.SphericalAnglesProxy ret = new Brimeto.Brasatec.DriverProxy.Common.Wrapper.SphericalAnglesProxy(global::Metadata.NativeScanner.ResolutionAngularProxyGetResolutionMin(swigCPtr), true);
    if (global::Metadata.NativeScanner.PendingExceptionState.HasPendingException) throw global::Metadata.NativeScanner.PendingExceptionState.TakePendingException();
    return ret;
  }

  public virtual Brimeto.Brasatec.DriverProxy.Common.Wrapper.SphericalAnglesProxy getResolutionMax() {
    Brimeto.Brasatec.DriverProxy.Common.Wrapper.SphericalAnglesProxy ret = new Brimeto.Brasatec.DriverProxy.Common.Wrapper.SphericalAnglesProxy(global::Metadata.NativeScanner.ResolutionAngularProxyGetResolutionMax(swigCPtr), true);
    if (global::Metadata.NativeScanner.PendingExceptionState.HasPendingException) throw global::Metadata.NativeScanner.PendingExceptionState.TakePendingException();
    return ret;
  }

}

}
