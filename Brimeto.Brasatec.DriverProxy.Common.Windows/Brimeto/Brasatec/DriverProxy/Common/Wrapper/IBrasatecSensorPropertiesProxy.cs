/*
 * Wraps a native sensor-properties interface so that managed code can look up one property by type
 * through BrimetoBrasatecCommonPINVOKE. A caller gets an instance from getBrasatecSensorProperties
 * by passing a general IBrasatecInterfaceProxy. The result is null on a zero pointer and does not
 * own the native object. getProperty follows the same pattern: it returns null when the native
 * side gives no property, and the returned wrapper does not own it. After every native call, the
 * code rethrows any exception recorded in SWIGPendingException.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {

using global::System;
using global::System.Runtime.InteropServices;

public class IBrasatecSensorPropertiesProxy : IBrasatecInterfaceProxy {
  private HandleRef swigCPtr;

  public IBrasatecSensorPropertiesProxy(IntPtr cPtr, bool cMemoryOwn) : base(BrimetoBrasatecCommonPINVOKE.IBrasatecSensorPropertiesProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    // Keeps the underived pointer, while the base class stores the upcast one.
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(IBrasatecSensorPropertiesProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IBrasatecSensorPropertiesProxy() {
    Dispose();
  }

  /// <summary>
  /// Resets swigCPtr to zero after any delete, so later calls skip the native delete but still run
  /// base.Dispose.
  /// </summary>
  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          BrimetoBrasatecCommonPINVOKE.delete_IBrasatecSensorPropertiesProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj)
  {
     IBrasatecSensorPropertiesProxy p = obj as IBrasatecSensorPropertiesProxy;
     if (p == null)
       return false;
     // Compares native addresses, so wrappers around the same object are equal.
     return this.swigCPtr.Handle.ToInt64() == ((IBrasatecSensorPropertiesProxy) obj).swigCPtr.Handle.ToInt64();
  }

  public override int GetHashCode()
  {
      return (int)this.swigCPtr.Handle.ToInt64();
  }

  public virtual ISensorPropertyProxy getProperty(SensorPropertyTypeProxy sensorPropertyType) {
    // The enum is passed as its underlying int.
    IntPtr cPtr = BrimetoBrasatecCommonPINVOKE.IBrasatecSensorPropertiesProxy_getProperty(swigCPtr, (int)sensorPropertyType);
    // A zero pointer means the native side has no property of that type, and the method then
    // returns null. A non-null result is not owned, so disposing it does not free the property.
    ISensorPropertyProxy ret = (cPtr == IntPtr.Zero) ? null : new ISensorPropertyProxy(cPtr, false);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public static IBrasatecSensorPropertiesProxy getBrasatecSensorProperties(IBrasatecInterfaceProxy iObj) {
    IntPtr cPtr = BrimetoBrasatecCommonPINVOKE.IBrasatecSensorPropertiesProxy_getBrasatecSensorProperties(IBrasatecInterfaceProxy.getCPtr(iObj));
    // Non-owning wrapper, or null when the interface is absent.
    IBrasatecSensorPropertiesProxy ret = (cPtr == IntPtr.Zero) ? null : new IBrasatecSensorPropertiesProxy(cPtr, false);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

}

}
