/*
 * Wraps a native sensor-name interface so that managed code can read and change a sensor's name
 * through BrimetoBrasatecCommonPINVOKE. A caller gets an instance from getBrasatecSensorName by
 * passing a general IBrasatecInterfaceProxy. The result is null when no such interface is found,
 * and it does not own the native object. After each native call, the methods rethrow any exception
 * the native layer left in SWIGPendingException. Dispose, Equals and GetHashCode work on the
 * stored native pointer, as in the other interface wrappers.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {

using global::System;
using global::System.Runtime.InteropServices;

public class IBrasatecSensorNameProxy : IBrasatecInterfaceProxy {
  private HandleRef swigCPtr;

  public IBrasatecSensorNameProxy(IntPtr cPtr, bool cMemoryOwn) : base(BrimetoBrasatecCommonPINVOKE.IBrasatecSensorNameProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    // Stores the pointer as given, not the upcast value the base class receives.
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(IBrasatecSensorNameProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IBrasatecSensorNameProxy() {
    Dispose();
  }

  /// <summary>
  /// Deletes the native object only when swigCMemOwn is set, and clears the flag first so that a
  /// repeated call or the finalizer cannot delete twice.
  /// </summary>
  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          BrimetoBrasatecCommonPINVOKE.delete_IBrasatecSensorNameProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj)
  {
     IBrasatecSensorNameProxy p = obj as IBrasatecSensorNameProxy;
     if (p == null)
       return false;
     // Two wrappers are equal when they hold the same native address, even if they were created
     // separately.
     return this.swigCPtr.Handle.ToInt64() == ((IBrasatecSensorNameProxy) obj).swigCPtr.Handle.ToInt64();
  }

  public override int GetHashCode()
  {
      return (int)this.swigCPtr.Handle.ToInt64();
  }

  public virtual string getName() {
    // The native layer returns the name already marshalled to a managed string.
    string ret = BrimetoBrasatecCommonPINVOKE.IBrasatecSensorNameProxy_getName(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual void setName(string name) {
    // Any native failure while applying the name surfaces as the exception thrown on the next
    // line.
    BrimetoBrasatecCommonPINVOKE.IBrasatecSensorNameProxy_setName(swigCPtr, name);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public static IBrasatecSensorNameProxy getBrasatecSensorName(IBrasatecInterfaceProxy iObj) {
    IntPtr cPtr = BrimetoBrasatecCommonPINVOKE.IBrasatecSensorNameProxy_getBrasatecSensorName(IBrasatecInterfaceProxy.getCPtr(iObj));
    // The wrapper is built with ownership false, so disposing it leaves the native interface alive
    // under the object it came from.
    IBrasatecSensorNameProxy ret = (cPtr == IntPtr.Zero) ? null : new IBrasatecSensorNameProxy(cPtr, false);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

}

}
