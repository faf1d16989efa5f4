/*
 * Wraps a native update that carries one motion-sensor state for the electronic bubble. It can be
 * built from a state value or copied from another wrapper into a new native object. Both public
 * constructors give this wrapper ownership, so the native object is freed on Dispose or by the
 * finalizer. The state crosses the native boundary as an int and is cast back to the enum when
 * read.
 */
using System;
using System.Runtime.InteropServices;
using App.Gnss;

namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

public class ElectronicBubbleStateUpdateProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  internal ElectronicBubbleStateUpdateProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  /// <summary>
  /// A null wrapper maps to a zero handle, so native code receives a null pointer rather than the
  /// call failing in managed code.
  /// </summary>
  internal static HandleRef GetCPtr(ElectronicBubbleStateUpdateProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ElectronicBubbleStateUpdateProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_ElectronicBubbleStateUpdateProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is ElectronicBubbleStateUpdateProxy)
      equal = (((ElectronicBubbleStateUpdateProxy)obj).swigCPtr.Handle == this.swigCPtr.Handle);
    return equal;
  }

  public override int GetHashCode() {
    return (int)this.swigCPtr.Handle.ToInt64();
  }

  public ElectronicBubbleStateUpdateProxy(MotionSensorStateProxy electronicBubbleState) : this(NativeBindings.new_ElectronicBubbleStateUpdateProxy__SWIG_0((int)electronicBubbleState), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  /// <summary>
  /// Creates a separate native copy that this wrapper owns, so src can be disposed independently
  /// afterwards. A null src is passed on as a zero handle.
  /// </summary>
  public ElectronicBubbleStateUpdateProxy(ElectronicBubbleStateUpdateProxy src) : this(NativeBindings.new_ElectronicBubbleStateUpdateProxy__SWIG_1(ElectronicBubbleStateUpdateProxy.GetCPtr(src)), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public MotionSensorStateProxy getElectronicBubbleState() {
    MotionSensorStateProxy ret = (MotionSensorStateProxy)NativeBindings.ElectronicBubbleStateUpdateProxy_getElectronicBubbleState(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
