/*
 * Wraps a native diagnostics object behind a HandleRef so callers can attach or detach raw message
 * listeners and send set and get commands with byte payloads. Wrappers come either from the
 * constructor, with a flag saying whether they own the native object, or from
 * getBrasatecDiagnostics, which returns a non-owning wrapper or null. After every native call the
 * pending exception slot is checked, and any error it holds is rethrown as a managed exception.
 * Dispose frees the native object only when this wrapper owns it.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {
using System;
using System.Runtime.InteropServices;

/// <summary>
/// Managed view of the native diagnostics interface, which forwards raw instrument messages to
/// registered listeners.
/// </summary>
public class IBrasatecDiagnosticsProxy : IBrasatecInterfaceProxy {
  private HandleRef swigCPtr;

  /// <summary>
  /// The base class receives the pointer produced by the upcast call, while this class keeps the
  /// original pointer for its own native calls.
  /// </summary>
  public IBrasatecDiagnosticsProxy(IntPtr cPtr, bool cMemoryOwn) : base(BrimetoBrasatecCommonPINVOKE.IBrasatecDiagnosticsProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(IBrasatecDiagnosticsProxy obj) {
    // A null wrapper maps to a zero handle, so native calls receive a null pointer instead of
    // failing here.
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~IBrasatecDiagnosticsProxy() {
    Dispose();
  }

  public override void Dispose() {
    // The lock keeps the finalizer and an explicit Dispose from running this block at the same
    // time.
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          // Ownership is cleared before the delete, so a repeated Dispose never deletes the same
          // object twice.
          swigCMemOwn = false;
          BrimetoBrasatecCommonPINVOKE.delete_IBrasatecDiagnosticsProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(System.Object obj) {
    bool equal = false;
    if (obj is IBrasatecDiagnosticsProxy) {
      IBrasatecDiagnosticsProxy p = (IBrasatecDiagnosticsProxy)obj;
      // Equality compares native addresses only, so two wrappers of one native object are equal
      // even when only one owns it.
      equal = (p != null) && (swigCPtr.Handle == p.swigCPtr.Handle);
    }
    return equal;
  }

  public override int GetHashCode() {
    // The 64-bit address is cut to an int, and equal handles still give equal hashes.
    return (int)swigCPtr.Handle.ToInt64();
  }

  /// <summary>
  /// The listener must stay referenced on the managed side until removed, since only its native
  /// pointer is stored.
  /// </summary>
  public virtual void addRawMessageListener(IRawMessageListenerProxy listener) {
    BrimetoBrasatecCommonPINVOKE.IBrasatecDiagnosticsProxy_addRawMessageListener(swigCPtr, IRawMessageListenerProxy.getCPtr(listener));
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  /// <summary>
  /// Passing null sends a zero pointer to the native call.
  /// </summary>
  public virtual void removeRawMessageListener(IRawMessageListenerProxy listener) {
    BrimetoBrasatecCommonPINVOKE.IBrasatecDiagnosticsProxy_removeRawMessageListener(swigCPtr, IRawMessageListenerProxy.getCPtr(listener));
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public static IBrasatecDiagnosticsProxy getBrasatecDiagnostics(IBrasatecInterfaceProxy iObj) {
    IntPtr cPtr = BrimetoBrasatecCommonPINVOKE.IBrasatecDiagnosticsProxy_getBrasatecDiagnostics(IBrasatecInterfaceProxy.getCPtr(iObj));
    // Non-owning wrapper; null when the given interface does not expose diagnostics.
    IBrasatecDiagnosticsProxy ret = (cPtr == IntPtr.Zero) ? null : new IBrasatecDiagnosticsProxy(cPtr, false);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual void sendSetCommand(uint id, byte[] command, uint responseId) {
    // A null command throws at command.Length before any native call is made.
    BrimetoBrasatecCommonPINVOKE.IBrasatecDiagnosticsProxy_sendSetCommand(swigCPtr, id, command, (uint)command.Length, responseId);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public virtual uint sendGetCommand(uint id, byte[] command, uint responseId, byte[] buffer) {
    // The caller must preallocate buffer, and its length is passed as the limit; the native return
    // value is handed back unchanged.
    uint ret = BrimetoBrasatecCommonPINVOKE.IBrasatecDiagnosticsProxy_sendGetCommand(swigCPtr, id, command, (uint)command.Length, responseId, buffer, (uint)buffer.Length);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

}
}
