/*
 * Wraps a native event listener so managed code can call its onEventReceived with two unsigned
 * 32-bit values. The call is forwarded through the P/Invoke class, and any exception left pending
 * by the native call is rethrown. The wrapper registers no native callback and only forwards calls
 * into the native listener. Disposal deletes the native listener only when the wrapper was
 * constructed as owner.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {

using System;
using System.Runtime.InteropServices;

public class IEventReceivedListenerProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  public IEventReceivedListenerProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(IEventReceivedListenerProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IEventReceivedListenerProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      // The zero check makes repeated disposal harmless, which matters because the finalizer calls
      // Dispose as well.
      if (swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          BrimetoBrasatecCommonPINVOKE.delete_IEventReceivedListenerProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) {
    bool equals = false;
    if (obj is IEventReceivedListenerProxy) {
      IEventReceivedListenerProxy oTherBaseObject = (IEventReceivedListenerProxy)obj;
      equals = (this.swigCPtr.Handle.ToInt64() == oTherBaseObject.swigCPtr.Handle.ToInt64());
    }
    return equals;
  }

  public override int GetHashCode() {
    return (int)this.swigCPtr.Handle.ToInt64();
  }

  public virtual void onEventReceived(uint arg0, uint event_stat) {
    BrimetoBrasatecCommonPINVOKE.IEventReceivedListenerProxy_onEventReceived(swigCPtr, arg0, event_stat);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

}

}
