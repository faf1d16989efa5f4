/*
 * Wraps a pointer to an unmanaged message-listener object and forwards onMessageReceived calls to
 * it through BrimetoBrasatecCommonPINVOKE. The swigCMemOwn flag decides whether Dispose or the
 * finalizer deletes the unmanaged object, and either path clears the handle.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {

using System;
using System.Runtime.InteropServices;

public class IMessageReceivedListenerProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  public IMessageReceivedListenerProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(IMessageReceivedListenerProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IMessageReceivedListenerProxy() {
    Dispose();
  }

  /// <summary>
  /// Clearing the flag and zeroing the handle under the lock makes any later call, including the
  /// finalizer's, skip the delete.
  /// </summary>
  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          BrimetoBrasatecCommonPINVOKE.delete_IMessageReceivedListenerProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is IMessageReceivedListenerProxy) {
      IntPtr pointer = ((IMessageReceivedListenerProxy)obj).swigCPtr.Handle;
      equal = (this.swigCPtr.Handle.ToInt64() == pointer.ToInt64());
    }
    return equal;
  }

  public override int GetHashCode() {
    // In the default unchecked cast only the low 32 bits remain, so a handle of 0x100000010 hashes
    // to 16.
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual void onMessageReceived(byte[] message, uint length) {
    BrimetoBrasatecCommonPINVOKE.IMessageReceivedListenerProxy_onMessageReceived(swigCPtr, message, length);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

}

}
