/*
 * Wraps a native ground coordinate observation and adds no accessors beyond what
 * ICoordinateObservationProxy provides. It only manages the native pointer's lifetime and
 * identity. The constructor keeps the raw pointer here and gives the upcast one to the base, and
 * Dispose frees this layer first, then calls base.Dispose.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

using System;
using System.Runtime.InteropServices;
using App.Gnss;

public class IGroundCoordinateObservationProxy : ICoordinateObservationProxy {
  private HandleRef swigCPtr;

  internal IGroundCoordinateObservationProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.IGroundCoordinateObservationProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef getCPtr(IGroundCoordinateObservationProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IGroundCoordinateObservationProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_IGroundCoordinateObservationProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
      bool equal = false;
      if ((!(obj == null)) && (obj is IGroundCoordinateObservationProxy)) {
          equal = (((IGroundCoordinateObservationProxy)obj).swigCPtr.Handle.ToInt64() == this.swigCPtr.Handle.ToInt64());
          }
      return equal;
  } // Equals

  public override int GetHashCode() {
    // The handle's 64-bit value is narrowed by a cast to int, so distinct pointers can share a
    // hash code; Equals still tells them apart.
    return (int)this.swigCPtr.Handle.ToInt64();
  } // GetHashCode

}

}
