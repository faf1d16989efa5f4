/*
 * Wraps a native reflective foil sticker target as an IPrismWithSizeTargetProxy. It keeps its own
 * pointer to the object, while the base class gets the pointer produced by NativeBindings' upcast
 * call.
 */
namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

using System;
using System.Runtime.InteropServices;
using TotalStationCalibration;

public class IReflectiveFoilStickerTargetProxy : IPrismWithSizeTargetProxy {
  private HandleRef swigCPtr;

  /// <summary>
  /// The base receives the upcast pointer and the same ownership flag; this level keeps the pointer
  /// it was given.
  /// </summary>
  internal IReflectiveFoilStickerTargetProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.CSharp_IReflectiveFoilStickerTargetProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(IReflectiveFoilStickerTargetProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IReflectiveFoilStickerTargetProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        // swigCMemOwn is the inherited flag, so clearing it here is seen by base.Dispose.
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.CSharp_delete_IReflectiveFoilStickerTargetProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      // Base cleanup runs last and still inside the lock.
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool b = false;
    if (obj != null) {
      IReflectiveFoilStickerTargetProxy r = obj as IReflectiveFoilStickerTargetProxy;
      if (r != null) {
        // Compares this level's pointers and only matches other IReflectiveFoilStickerTargetProxy
        // instances.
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
