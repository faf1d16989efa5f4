/*
 * Wraps a native service-required record that is also an IBoolServiceInfo. Its constructor hands
 * the base class an upcast pointer and keeps the original pointer in its own field. Dispose
 * releases that original pointer and then calls base.Dispose, so both levels run their cleanup.
 */
namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {
using System;
using System.Runtime.InteropServices;
using TotalStationCalibration;

public class IServiceRequiredInfoProxy : IBoolServiceInfo {
  private HandleRef swigCPtr;

  /// <summary>
  /// The base gets the pointer converted by the native upcast, which may differ from cPtr, while
  /// this class keeps cPtr itself; the ownership flag lives in the base.
  /// </summary>
  internal IServiceRequiredInfoProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.CSharp_IServiceRequiredInfoProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(IServiceRequiredInfoProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IServiceRequiredInfoProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        // Uses the inherited ownership flag and clears it before base.Dispose runs.
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.CSharp_delete_IServiceRequiredInfoProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    IServiceRequiredInfoProxy other = obj as IServiceRequiredInfoProxy;
    if (other == null)
      return false;
    // Compares this class's own pointer, not the upcast pointer held by the base.
    return swigCPtr.Handle.ToInt64() == other.swigCPtr.Handle.ToInt64();
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

}

}
