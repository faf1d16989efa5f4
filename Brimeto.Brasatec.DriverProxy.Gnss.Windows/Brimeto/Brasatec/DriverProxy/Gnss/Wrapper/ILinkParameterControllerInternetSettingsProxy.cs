/*
 * Wraps a native controller internet settings object. Through it, managed code registers
 * link-error listeners, gets and sets the TCP communicator, and asks for a reconnect. Objects
 * cross the boundary as native pointers taken from their wrappers. Every call rethrows any pending
 * native exception.
 */
using global::System;
using global::System.Runtime.InteropServices;

namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

using System;
using System.Runtime.InteropServices;
using App.Gnss;

public class ILinkParameterControllerInternetSettingsProxy : ILinkParameterProxy {
  private HandleRef swigCPtr;

  /// <summary>
  /// As with the other settings proxies, the base receives the upcast pointer and the ownership
  /// flag.
  /// </summary>
  internal ILinkParameterControllerInternetSettingsProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.ILinkParameterControllerInternetSettingsProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(ILinkParameterControllerInternetSettingsProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ILinkParameterControllerInternetSettingsProxy() {
    Dispose();
  }

  /// <summary>
  /// Clearing swigCMemOwn before base.Dispose keeps the base from treating the object as still
  /// owned.
  /// </summary>
  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_ILinkParameterControllerInternetSettingsProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    return obj is ILinkParameterControllerInternetSettingsProxy && ((ILinkParameterControllerInternetSettingsProxy)obj).swigCPtr.Handle.ToInt64() == swigCPtr.Handle.ToInt64();
  }

  public override int GetHashCode() {
    return (int)swigCPtr.Handle.ToInt64();
  }

  public virtual void addLinkErrorListener(ILinkErrorListenerProxy listener) {
    // Only the native pointer is passed, and the callback map holds the listener weakly. The
    // caller must keep the managed listener referenced for its callbacks to keep arriving.
    NativeBindings.ILinkParameterControllerInternetSettingsProxy_addLinkErrorListener(swigCPtr, ILinkErrorListenerProxy.GetCPtr(listener));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual void removeLinkErrorListener(ILinkErrorListenerProxy listener) {
    // Removal is by the same native pointer, and a null listener becomes a zero handle.
    NativeBindings.ILinkParameterControllerInternetSettingsProxy_removeLinkErrorListener(swigCPtr, ILinkErrorListenerProxy.GetCPtr(listener));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual void setCommunicator(Brimeto.Brasatec.DriverProxy.Common.Wrapper.ITCPCommunicatorProxy communicator) {
    // A null communicator passes through as a zero handle in the same way.
    NativeBindings.ILinkParameterControllerInternetSettingsProxy_setCommunicator(swigCPtr, Brimeto.Brasatec.DriverProxy.Common.Wrapper.ITCPCommunicatorProxy.getCPtr(communicator));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual Brimeto.Brasatec.DriverProxy.Common.Wrapper.ITCPCommunicatorProxy getCommunicator() {
    IntPtr cPtr = NativeBindings.ILinkParameterControllerInternetSettingsProxy_getCommunicator(swigCPtr);
    // A zero pointer yields null. Otherwise each call builds a new non-owning wrapper, which
    // compares equal to earlier results because equality is by address.
    Brimeto.Brasatec.DriverProxy.Common.Wrapper.ITCPCommunicatorProxy ret = (cPtr == IntPtr.Zero) ? null : new Brimeto.Brasatec.DriverProxy.Common.Wrapper.ITCPCommunicatorProxy(cPtr, false);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void reconnectLink() {
    // Asks the native object to re-establish the link; no result comes back apart from a possible
    // exception.
    NativeBindings.ILinkParameterControllerInternetSettingsProxy_reconnectLink(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

}

}
