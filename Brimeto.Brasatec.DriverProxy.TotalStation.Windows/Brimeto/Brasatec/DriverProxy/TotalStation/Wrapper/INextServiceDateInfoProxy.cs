/*
 * Wraps a native next-service-date object as a subtype of ILongLongServiceInfo. It keeps its own
 * address while its base is built from the upcast address. Disposal deletes through this type's
 * native delete and then runs the base Dispose.
 */
namespace Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper {

using System;
using System.Runtime.InteropServices;
using TotalStationCalibration;

public class INextServiceDateInfoProxy : ILongLongServiceInfo {
  private HandleRef swigCPtr;

  /// <summary>
  /// The base receives the address converted to the base type and the same ownership flag, which
  /// this class later reads as the inherited swigCMemOwn.
  /// </summary>
  internal INextServiceDateInfoProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.CSharp_INextServiceDateInfoProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(INextServiceDateInfoProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~INextServiceDateInfoProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          // Clearing the inherited flag here means it is already false when base.Dispose runs.
          swigCMemOwn = false;
          NativeBindings.CSharp_delete_INextServiceDateInfoProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is INextServiceDateInfoProxy)
      equal = (((INextServiceDateInfoProxy)obj).swigCPtr.Handle == this.swigCPtr.Handle);
    return equal;
  }

  public override int GetHashCode() {
    return (int)this.swigCPtr.Handle.ToInt64();
  }

}

}
