/*
 * Wraps a native sensor property that yields a 64-bit value through NativeBindings, under
 * ISensorPropertyProxy from the common wrapper namespace. Dispose deletes the native object only
 * when this wrapper owns it, then clears the handle and calls the base Dispose.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

using System;
using System.Runtime.InteropServices;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using App.Gnss;

public class ILongSensorPropertyGNSS : ISensorPropertyProxy {
  private HandleRef swigCPtr;
  internal ILongSensorPropertyGNSS(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.SWIGILongSensorPropertyGNSSUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetHandleRef(ILongSensorPropertyGNSS obj) {
    // Casting to object forces a reference null check even if an equality operator is overloaded.
    // A null wrapper yields a zero handle.
    if ((object)obj != null)
      return obj.swigCPtr;
    else
      return new HandleRef(null, IntPtr.Zero);
  }

  ~ILongSensorPropertyGNSS() {
    Dispose();
  }

  override public void Dispose() {
    // Locking on the instance serialises Dispose between concurrent callers.
    lock(this) {
      if (swigCPtr.Handle != System.IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_ILongSensorPropertyGNSS(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      System.GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is ILongSensorPropertyGNSS)
      equal = (swigCPtr.Handle == ((ILongSensorPropertyGNSS)obj).swigCPtr.Handle);
    return equal;
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual long getValue() {
    long ret = NativeBindings.ILongSensorPropertyGNSS_getValue(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
