/*
 * Wraps a native runtime info object as an ILongServiceInfo. It keeps its own pointer, while the
 * base class holds the pointer from NativeBindings' upcast call and shares its ownership flag.
 */
namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

using System;
using System.Runtime.InteropServices;
using TotalStationCalibration;

public class IRuntimeInfoProxy : ILongServiceInfo {
  private HandleRef swigCPtr;

  /// <summary>
  /// The base is built from the upcast pointer with the same ownership flag.
  /// </summary>
  internal IRuntimeInfoProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.CSharp_IRuntimeInfoProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(IRuntimeInfoProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IRuntimeInfoProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        // Reads and clears the inherited flag, so base.Dispose sees it already cleared.
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.CSharp_delete_IRuntimeInfoProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      // Base disposal follows this level's cleanup inside the same lock.
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool b = false;
    if (obj != null) {
      IRuntimeInfoProxy r = obj as IRuntimeInfoProxy;
      if (r != null) {
        // Equality uses this level's pointer, not the base's upcast one.
        b = swigCPtr.Handle.ToInt64() == r.swigCPtr.Handle.ToInt64();
      }
    }
    return b;
  }

  public override int GetHashCode() {
    return (int) swigCPtr.Handle.ToInt64();
  }
}

}
