/*
 * Wraps a native external power source that derives from the power source type and exposes its
 * state as a managed enum. The constructor gives the base class an upcast pointer to the base part
 * of the native object, while this class keeps the original pointer for its own calls, so the two
 * pointers may differ. Disposal deletes through the derived pointer first, then lets the base
 * class clear its own pointer.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {

using System;
using System.Runtime.InteropServices;

public class IExternalPowerProxy : IPowerSourceProxy {
  private HandleRef swigCPtr;

  public IExternalPowerProxy(IntPtr cPtr, bool cMemoryOwn) : base(BrimetoBrasatecCommonPINVOKE.IExternalPowerProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(IExternalPowerProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IExternalPowerProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != IntPtr.Zero) {
        // The flag is inherited, so clearing it here stops base.Dispose from deleting the same
        // native object a second time through the upcast pointer.
        if (swigCMemOwn) {
          swigCMemOwn = false;
          BrimetoBrasatecCommonPINVOKE.delete_IExternalPowerProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool equals = false;
    if (obj is IExternalPowerProxy) {
      IExternalPowerProxy oTherBaseObject = (IExternalPowerProxy)obj;
      // Only derived pointers are compared, so a plain IPowerSourceProxy wrapper of the same
      // object is never equal to this one.
      equals = (this.swigCPtr.Handle.ToInt64() == oTherBaseObject.swigCPtr.Handle.ToInt64());
    }
    return equals;
  }

  public override int GetHashCode() {
    return (int)this.swigCPtr.Handle.ToInt64();
  }

  public virtual ExternalPowerStateProxy getExternalPowerState() {
    // The native value is cast straight to the enum with no range check, so an unknown value
    // becomes an unnamed enum value.
    ExternalPowerStateProxy ret = (ExternalPowerStateProxy)BrimetoBrasatecCommonPINVOKE.IExternalPowerProxy_getExternalPowerState(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

}

}
