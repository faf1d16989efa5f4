/*
 * Wraps a native connection-parameter object that carries a communicator, adding getCommunicator
 * and setCommunicator to the base wrapper. The constructor passes the upcast pointer to
 * IConnectionParameterProxy and keeps the original pointer for its own calls. Dispose releases
 * this level first and then calls the base, which finds ownership already cleared.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {

using System;
using System.Runtime.InteropServices;

public class IConnectionParameterExternalSettingsProxy : IConnectionParameterProxy {
  private HandleRef swigCPtr;

  /// <summary>
  /// cMemoryOwn decides whether Dispose deletes the native object. The base stores the pointer
  /// returned by the upcast call, while this class stores the pointer passed in.
  /// </summary>
  public IConnectionParameterExternalSettingsProxy(IntPtr cPtr, bool cMemoryOwn) : base(BrimetoBrasatecCommonPINVOKE.IConnectionParameterExternalSettingsProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(IConnectionParameterExternalSettingsProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IConnectionParameterExternalSettingsProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          // The flag is cleared before the delete so that base.Dispose, which reads the same flag,
          // does not delete the object a second time.
          swigCMemOwn = false;
          BrimetoBrasatecCommonPINVOKE.delete_IConnectionParameterExternalSettingsProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      global::System.GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is IConnectionParameterExternalSettingsProxy)
      equal = ((IConnectionParameterExternalSettingsProxy)obj).swigCPtr.Handle.ToInt64() == swigCPtr.Handle.ToInt64();
    return equal;
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }


  public virtual ICommunicatorProxy getCommunicator() {
    // The wrapper is created with ownership false, so disposing it leaves the native communicator
    // alone. Unlike the static settings accessors, a zero pointer here still yields a wrapper, not
    // null.
    ICommunicatorProxy ret = new ICommunicatorProxy(BrimetoBrasatecCommonPINVOKE.IConnectionParameterExternalSettingsProxy_getCommunicator(swigCPtr), false);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }
  public virtual void setCommunicator(ICommunicatorProxy communicator) {
    BrimetoBrasatecCommonPINVOKE.IConnectionParameterExternalSettingsProxy_setCommunicator(swigCPtr, ICommunicatorProxy.getCPtr(communicator));
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

}

}
