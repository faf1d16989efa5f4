/*
 * Wraps a native number-of-channels sensor property as an integer sensor property. Its static
 * lookup takes a generic sensor property wrapper, asks the native side for the matching channels
 * property, and returns a non-owning wrapper, or null if no pointer comes back.
 */
using System;
using System.Runtime.InteropServices;
using App.Gnss;

namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

public class INumberOfChannelsPropertyProxy : IIntegerSensorProperty {
  private HandleRef swigCPtr;

  /// <summary>
  /// The base receives the upcast pointer, and this class keeps the original one in its own private
  /// handle.
  /// </summary>
  internal INumberOfChannelsPropertyProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.INumberOfChannelsPropertyProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(INumberOfChannelsPropertyProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~INumberOfChannelsPropertyProxy() {
    Dispose();
  }

  /// <summary>
  /// Clears the inherited ownership flag after deleting, so the flag already reads false when
  /// base.Dispose runs.
  /// </summary>
  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_INumberOfChannelsPropertyProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public  override bool Equals(object obj) {
    bool ret = false;
    if(obj!=null && obj is INumberOfChannelsPropertyProxy)
    {
     ret = (((INumberOfChannelsPropertyProxy)obj).swigCPtr.Handle.ToInt64() == swigCPtr.Handle.ToInt64());
    }
    return ret;
  }

  public override int GetHashCode() {
    return (Int32)this.swigCPtr.Handle.ToInt64();
  }

  public static INumberOfChannelsPropertyProxy getNumberOfChannelsProperty(Common.Wrapper.ISensorPropertyProxy iObj) {
    IntPtr cPtr = NativeBindings.INumberOfChannelsPropertyProxy_getNumberOfChannelsProperty(Common.Wrapper.ISensorPropertyProxy.getCPtr(iObj));
    // Not owned (false): the native object's lifetime stays with whoever owns iObj.
    INumberOfChannelsPropertyProxy ret = (cPtr == IntPtr.Zero) ? null : new INumberOfChannelsPropertyProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
