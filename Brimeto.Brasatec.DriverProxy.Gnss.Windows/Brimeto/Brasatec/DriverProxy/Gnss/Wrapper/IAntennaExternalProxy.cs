/*
 * Wraps a native external antenna as a subclass of the antenna wrapper, adding setters for ID and
 * serial number. The static getAntennaExternal casts a general antenna to this type through native
 * code. Each wrapper holds two handles, its own derived pointer and the upcast pointer kept by the
 * base, and they share the inherited ownership flag.
 */
using System;
using System.Runtime.InteropServices;
using App.Gnss;

namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

public class IAntennaExternalProxy : IAntennaProxy {
  private HandleRef swigCPtr;

  /// <summary>
  /// The base receives the pointer converted to the base type, while this class keeps the original
  /// pointer for its own native calls.
  /// </summary>
  internal IAntennaExternalProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.IAntennaExternalProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(IAntennaExternalProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IAntennaExternalProxy() {
    Dispose();
  }

  /// <summary>
  /// The derived delete runs and the shared ownership flag is cleared before base.Dispose is
  /// called. The base then sees the flag as false, so only one native delete is issued through the
  /// owning path.
  /// </summary>
  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_IAntennaExternalProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is IAntennaExternalProxy)
      equal = (((IAntennaExternalProxy)obj).swigCPtr.Handle == this.swigCPtr.Handle);
    return equal;
  }

  public override int GetHashCode() {
    return (int)this.swigCPtr.Handle.ToInt64();
  }

  public virtual void setID(int id) {
		 NativeBindings.IAntennaExternalProxy_setID(swigCPtr, id); 
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual void setSerialNumber(string serialNumber) {
		 NativeBindings.IAntennaExternalProxy_setSerialNumber(swigCPtr, serialNumber); 
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  /// <summary>
  /// Native code returns a zero pointer when iObj is not an external antenna, and that becomes
  /// null. A non-null result is a non-owning wrapper, so disposing it never deletes the native
  /// object.
  /// </summary>
  public static IAntennaExternalProxy getAntennaExternal(IAntennaProxy iObj) {
    IntPtr cPtr = NativeBindings.IAntennaExternalProxy_getAntennaExternal(IAntennaProxy.GetHandleRef(iObj));
    IAntennaExternalProxy ret = (cPtr == IntPtr.Zero) ? null : new IAntennaExternalProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
