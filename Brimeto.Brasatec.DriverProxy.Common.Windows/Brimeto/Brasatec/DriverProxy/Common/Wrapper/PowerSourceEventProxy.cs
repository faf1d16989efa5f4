/*
 * Wraps a native power-source event that carries a power source. Unlike the parameter wrappers it
 * has no base class. It keeps its own ownership flag, and its Dispose ends the release chain.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {

using System;
using System.Runtime.InteropServices;

public class PowerSourceEventProxy : IDisposable {
  private HandleRef swigCPtr;
  /// <summary>
  /// True while this wrapper must delete the native event; the first Dispose clears it.
  /// </summary>
  protected bool swigCMemOwn;

  public PowerSourceEventProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(PowerSourceEventProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~PowerSourceEventProxy() {
    Dispose();
  }

  /// <summary>
  /// Owning wrappers delete the event; others only drop the pointer. The zeroed handle makes repeat
  /// calls do nothing.
  /// </summary>
  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          BrimetoBrasatecCommonPINVOKE.delete_PowerSourceEventProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) { 
    bool equal = false;
    if (obj is PowerSourceEventProxy) 
      equal = (swigCPtr.Handle == ((PowerSourceEventProxy)obj).swigCPtr.Handle);

    return equal; 
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }
  /// <summary>
  /// Passes the power source's native pointer and owns the newly created event.
  /// </summary>
  public PowerSourceEventProxy(IPowerSourceProxy powerSource) : this(BrimetoBrasatecCommonPINVOKE.new_PowerSourceEventProxy(IPowerSourceProxy.getCPtr(powerSource)), true) {
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public IPowerSourceProxy getPowerSource() {
    // The returned wrapper is created without ownership, so disposing it never deletes the native
    // power source.
    IPowerSourceProxy ret = new IPowerSourceProxy(BrimetoBrasatecCommonPINVOKE.PowerSourceEventProxy_getPowerSource(swigCPtr), false);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

}

}
