/*
 * Lets managed callers use a native power interface through BrimetoBrasatecCommonPINVOKE: they
 * register power-source change listeners and read the current and available power sources. A
 * caller gets an instance by passing a general IBrasatecInterfaceProxy to getBrasatecPower. That
 * returns null when the native lookup gives a zero pointer, and the wrapper it returns does not
 * own the native object. After every native call, each forwarding method checks
 * SWIGPendingException and rethrows any exception recorded there, so native errors surface as
 * managed exceptions. Dispose deletes the native object only when this wrapper owns it, then hands
 * over to the base class, which holds its own upcast pointer.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {

using global::System;
using global::System.Runtime.InteropServices;

public class IBrasatecPowerProxy : IBrasatecInterfaceProxy {
  /// <summary>
  /// Pointer to the native object as this derived type. The base class keeps the upcast pointer
  /// separately, and Dispose resets this one to zero.
  /// </summary>
  private HandleRef swigCPtr;

  /// <summary>
  /// The base class receives the pointer converted by the upcast call, while this field keeps the
  /// unconverted one, so the two values may differ.
  /// </summary>
  public IBrasatecPowerProxy(IntPtr cPtr, bool cMemoryOwn) : base(BrimetoBrasatecCommonPINVOKE.IBrasatecPowerProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(IBrasatecPowerProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IBrasatecPowerProxy() {
    Dispose();
  }

  /// <summary>
  /// Runs from the finalizer or from explicit calls. Checking for zero and clearing swigCMemOwn
  /// before the delete mean a second call skips the native delete. base.Dispose still runs on every
  /// call.
  /// </summary>
  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          BrimetoBrasatecCommonPINVOKE.delete_IBrasatecPowerProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj)
  {
     IBrasatecPowerProxy p = obj as IBrasatecPowerProxy;
     if (p == null)
       return false;
     // Identity is the native address. Two wrappers created separately around the same pointer
     // compare equal, and so do two disposed wrappers, whose handles are both zero.
     return this.swigCPtr.Handle.ToInt64() == ((IBrasatecPowerProxy) obj).swigCPtr.Handle.ToInt64();
  }

  public override int GetHashCode()
  {
      // Keeps only the low 32 bits of the address, which stays consistent with Equals because
      // equal handles give equal hashes.
      return (int)this.swigCPtr.Handle.ToInt64();
  }

  public virtual void addCurrentPowerSourceChangedListener(ICurrentPowerSourceChangedListenerProxy listener) {
    // A null listener reaches the native side as a zero pointer, since getCPtr maps null that way.
    BrimetoBrasatecCommonPINVOKE.IBrasatecPowerProxy_addCurrentPowerSourceChangedListener(swigCPtr, ICurrentPowerSourceChangedListenerProxy.getCPtr(listener));
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public virtual void removeCurrentPowerSourceChangedListener(ICurrentPowerSourceChangedListenerProxy listener) {
    BrimetoBrasatecCommonPINVOKE.IBrasatecPowerProxy_removeCurrentPowerSourceChangedListener(swigCPtr, ICurrentPowerSourceChangedListenerProxy.getCPtr(listener));
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public virtual IPowerSourceProxy getCurrentPowersource() {
    // Wraps the result without a null check and with ownership false, so disposing the returned
    // proxy never deletes the native power source.
    IPowerSourceProxy ret = new IPowerSourceProxy(BrimetoBrasatecCommonPINVOKE.IBrasatecPowerProxy_getCurrentPowersource(swigCPtr), false);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual IPowerSourceVector getPowerSources() {
    // The vector wrapper owns its native memory and deletes it when disposed.
    IPowerSourceVector ret = new IPowerSourceVector(BrimetoBrasatecCommonPINVOKE.IBrasatecPowerProxy_getPowerSources(swigCPtr), true);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public static IBrasatecPowerProxy getBrasatecPower(IBrasatecInterfaceProxy iObj) {
    IntPtr cPtr = BrimetoBrasatecCommonPINVOKE.IBrasatecPowerProxy_getBrasatecPower(IBrasatecInterfaceProxy.getCPtr(iObj));
    IBrasatecPowerProxy ret = (cPtr == IntPtr.Zero) ? null : new IBrasatecPowerProxy(cPtr, false);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

}

}
