/*
 * Wraps a native horizontal/vertical angle pair behind a pointer held in a HandleRef and forwards
 * every getter, setter and operation to BrimetoBrasatecCommonPINVOKE. After each native call, any
 * exception recorded as pending during that call is rethrown in managed code before a result is
 * returned. The ownership flag decides whether Dispose or the finalizer deletes the native object;
 * instances built by the public constructors, add and clone own theirs. Equality and hashing
 * compare native addresses, not angle values.
 */
using System;
using System.Runtime.InteropServices;

namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {
public class HaVaAnglesProxy : IDisposable {
  private HandleRef swigCPtr;
  /// <summary>
  /// When true, Dispose deletes the native object; it is cleared before the delete so a second
  /// Dispose cannot delete it again.
  /// </summary>
  protected bool swigCMemOwn;

  /// <summary>
  /// Wraps an existing pointer as is; with cMemoryOwn false the native object is left for its other
  /// owner to free.
  /// </summary>
  public HaVaAnglesProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  /// <summary>
  /// A null proxy maps to a zero handle, which is what native calls receive for a null argument.
  /// </summary>
  public static HandleRef getCPtr(HaVaAnglesProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  /// <summary>
  /// Lets an owning proxy that was never disposed still free its native object during finalization.
  /// </summary>
  ~HaVaAnglesProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    // The lock serializes Dispose; once the handle is zeroed, later calls skip the delete, and
    // native calls made through this proxy pass a zero handle.
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          BrimetoBrasatecCommonPINVOKE.delete_HaVaAnglesProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is HaVaAnglesProxy) {
      HaVaAnglesProxy p = (HaVaAnglesProxy)obj; 
      // Two proxies with equal angle values but separate native objects compare unequal, while two
      // disposed proxies compare equal because both hold zero.
      equal = (p.swigCPtr.Handle.ToInt64() == this.swigCPtr.Handle.ToInt64());
    }
    return equal;
  }
  public override int GetHashCode()
  {
      // Truncates the 64-bit address to int, which is enough for consistency with Equals since
      // equal handles give equal hashes; the hash changes once Dispose zeroes the handle.
      return (int)swigCPtr.Handle.ToInt64();
  }

  public HaVaAnglesProxy() : this(BrimetoBrasatecCommonPINVOKE.new_HaVaAnglesProxy__SWIG_0(), true) {
// Native construction may record an error instead of throwing; it is surfaced here before the new
// proxy is used.
if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  /// <summary>
  /// A null argument reaches the native side as a zero handle through getCPtr.
  /// </summary>
  public HaVaAnglesProxy(HaVaAnglesProxy haVaAngles) : this(BrimetoBrasatecCommonPINVOKE.new_HaVaAnglesProxy__SWIG_1(HaVaAnglesProxy.getCPtr(haVaAngles)), true) {
if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public HaVaAnglesProxy(double horizontalAngle, double verticalAngle) : this(BrimetoBrasatecCommonPINVOKE.new_HaVaAnglesProxy__SWIG_2(horizontalAngle, verticalAngle), true) {
if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public double getHorizontalAngle() {
    double ret = BrimetoBrasatecCommonPINVOKE.HaVaAnglesProxy_getHorizontalAngle(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public void setHorizontalAngle(double horizontalAngle) {
    BrimetoBrasatecCommonPINVOKE.HaVaAnglesProxy_setHorizontalAngle(swigCPtr, horizontalAngle);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public double getVerticalAngle() {
    double ret = BrimetoBrasatecCommonPINVOKE.HaVaAnglesProxy_getVerticalAngle(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public void setVerticalAngle(double verticalAngle) {
    BrimetoBrasatecCommonPINVOKE.HaVaAnglesProxy_setVerticalAngle(swigCPtr, verticalAngle);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public bool isEmpty() {
    bool ret = BrimetoBrasatecCommonPINVOKE.HaVaAnglesProxy_isEmpty(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public static HaVaAnglesProxy add(HaVaAnglesProxy angles, double horizontalAngle, double verticalAngle) {
    // The result owns its new native object, so the caller is responsible for disposing it.
    HaVaAnglesProxy ret = new HaVaAnglesProxy(BrimetoBrasatecCommonPINVOKE.HaVaAnglesProxy_add__SWIG_0(HaVaAnglesProxy.getCPtr(angles), horizontalAngle, verticalAngle), true);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public static HaVaAnglesProxy add(HaVaAnglesProxy angles, HaVaAnglesProxy angles2) {
    // Same ownership as the other overload; null arguments are passed as zero handles.
    HaVaAnglesProxy ret = new HaVaAnglesProxy(BrimetoBrasatecCommonPINVOKE.HaVaAnglesProxy_add__SWIG_1(HaVaAnglesProxy.getCPtr(angles), HaVaAnglesProxy.getCPtr(angles2)), true);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public static double getNormalizedRadianAngle(double angle) {
    double ret = BrimetoBrasatecCommonPINVOKE.HaVaAnglesProxy_getNormalizedRadianAngle(angle);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public HaVaAnglesProxy clone() {
    IntPtr cPtr = BrimetoBrasatecCommonPINVOKE.HaVaAnglesProxy_clone(swigCPtr);
    // Wrapped with ownership true, so disposing the clone deletes its native object; a null
    // native result yields null rather than a proxy.
    HaVaAnglesProxy ret = (cPtr == IntPtr.Zero) ? null : new HaVaAnglesProxy(cPtr, true);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

}
}
