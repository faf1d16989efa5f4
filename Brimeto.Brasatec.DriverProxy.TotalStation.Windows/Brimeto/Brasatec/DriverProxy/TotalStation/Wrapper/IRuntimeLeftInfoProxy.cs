/*
 * Wraps a native runtime-left info object as an ILongServiceInfo. It keeps its own pointer, while
 * the base class holds the pointer from NativeBindings' upcast call and shares its ownership flag.
 */
namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

using System;
using System.Runtime.InteropServices;
using TotalStationCalibration;

public class IRuntimeLeftInfoProxy : ILongServiceInfo {
  private HandleRef swigCPtr;

  /// <summary>
  /// The base is built from the upcast pointer and shares the ownership flag.
  /// </summary>
  internal IRuntimeLeftInfoProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.CSharp_IRuntimeLeftInfoProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(IRuntimeLeftInfoProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IRuntimeLeftInfoProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        // The flag is inherited, so clearing it here is also seen by base.Dispose.
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.CSharp_delete_IRuntimeLeftInfoProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      // Base cleanup runs after this level's handle has been zeroed.
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool b = false;
    if (obj != null) {
      IRuntimeLeftInfoProxy r = obj as IRuntimeLeftInfoProxy;
      if (r != null) {
        // Equality uses the pointer kept at this level and only matches other
        // IRuntimeLeftInfoProxy instances.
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
