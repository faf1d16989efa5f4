/*
 * Wraps a native battery object as a managed IPowerSourceProxy. It keeps its own native pointer in
 * a HandleRef and forwards each query to a BrimetoBrasatecCommonPINVOKE entry point. After every
 * native call, any exception the native side left pending is rethrown in managed code. Dispose
 * frees the native object only if this wrapper owns it, then clears the pointer and passes on to
 * the base Dispose.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {

using System;
using System.Runtime.InteropServices;

/// <summary>
/// Represents any type of battery. 
/// </summary>
public class IBatteryProxy : IPowerSourceProxy {

  private HandleRef swigCPtr;

  /// <summary>
  /// The base class gets the pointer converted by IBatteryProxy_SWIGUpcast, while this class keeps
  /// the unconverted pointer for its own native calls.
  /// </summary>
  public IBatteryProxy(IntPtr cPtr, bool cMemoryOwn) : base(BrimetoBrasatecCommonPINVOKE.IBatteryProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(IBatteryProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IBatteryProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      // A zero handle means this wrapper was already disposed, so a second call skips the delete
      // but still runs the base Dispose.
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          BrimetoBrasatecCommonPINVOKE.delete_IBatteryProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj)
  {
    // Two wrappers are equal when they hold the same native address, even if they are different
    // managed objects.
    return obj is IBatteryProxy && this.swigCPtr.Handle.ToInt64() == ((IBatteryProxy)obj).swigCPtr.Handle.ToInt64();
  }

  public override int GetHashCode()
  {
    return (int)this.swigCPtr.Handle.ToInt64();
  }

/// <summary>
/// Return the level of the battery in percent [0-100]. 
/// </summary>
public virtual int getLevel() {
    int ret = BrimetoBrasatecCommonPINVOKE.IBatteryProxy_getLevel(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

/// <summary>
/// Return the state of the battery. 
/// </summary>
public virtual BatteryStateProxy getBatteryState() {
    BatteryStateProxy ret = (BatteryStateProxy)BrimetoBrasatecCommonPINVOKE.IBatteryProxy_getBatteryState(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

/// <summary>
/// Return the charge state of the battery. 
/// </summary>
public virtual BatteryChargingStateProxy getBatteryChargingState() {
    BatteryChargingStateProxy ret = (BatteryChargingStateProxy)BrimetoBrasatecCommonPINVOKE.IBatteryProxy_getBatteryChargingState(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

}

}
