/*
 * Exposes a native sensor object to managed code, covering connection setup, state queries,
 * capability checks, connect and disconnect, and connection-state listeners. Every call forwards
 * this wrapper's own pointer, with enum arguments cast to int, and rethrows any exception the
 * native call left pending before returning. Returned objects differ in ownership. The connection
 * settings wrapper does not own its native object, while the listed vectors and created connection
 * parameters are owned and freed when their wrapper is disposed. The base class receives an upcast
 * pointer, so each layer tracks the same native object through its own handle.
 */
using System;
using System.Runtime.InteropServices;

namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {

public class ISensorProxy : IBrasatecInterfaceProviderProxy {
  HandleRef swigCPtr;

  /// <summary>
  /// The base receives the pointer converted to its own type, while swigCPtr keeps the derived-type
  /// pointer that the calls in this class use. The ownership flag is passed on to the base.
  /// </summary>
  public ISensorProxy(IntPtr cPtr, bool cMemoryOwn) : base(BrimetoBrasatecCommonPINVOKE.ISensorProxy_SWIGUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(ISensorProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ISensorProxy() {
    Dispose();
  }

  /// <summary>
  /// Clears the ownership flag before the native delete so a repeated call cannot delete twice. It
  /// then zeroes the handle so later calls skip this block, and only after that lets the base
  /// dispose its own handle.
  /// </summary>
  public override void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          BrimetoBrasatecCommonPINVOKE.delete_ISensorProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is ISensorProxy) 
      equal = (((ISensorProxy)obj).swigCPtr.Handle == this.swigCPtr.Handle);
    return equal;
  }

  /// <summary>
  /// Matches Equals: wrappers with the same native address produce the same hash.
  /// </summary>
  public override int GetHashCode() {
    return (int)this.swigCPtr.Handle.ToInt64();
  }

  /// <summary>
  /// A null listener is sent to the native side as a zero pointer through getCPtr; removal below
  /// does the same.
  /// </summary>
  public virtual void addConnectionStateChangedListener(IConnectionStateChangedListenerProxy listener) {
    BrimetoBrasatecCommonPINVOKE.ISensorProxy_addConnectionStateChangedListener(swigCPtr, IConnectionStateChangedListenerProxy.getCPtr(listener));
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public virtual void removeConnectionStateChangedListener(IConnectionStateChangedListenerProxy listener) {
    BrimetoBrasatecCommonPINVOKE.ISensorProxy_removeConnectionStateChangedListener(swigCPtr, IConnectionStateChangedListenerProxy.getCPtr(listener));
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  /// <summary>
  /// The result is wrapped without ownership, so disposing it leaves the sensor's native settings
  /// in place.
  /// </summary>
  public virtual ConnectionSettingsProxy getConnectionSettings() {
    ConnectionSettingsProxy ret = new ConnectionSettingsProxy(BrimetoBrasatecCommonPINVOKE.ISensorProxy_getConnectionSettings(swigCPtr), false);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual ConnectionStateProxy getConnectionState() {
    // The native int is cast to the enum as is.
    ConnectionStateProxy ret = (ConnectionStateProxy)BrimetoBrasatecCommonPINVOKE.ISensorProxy_getConnectionState(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual bool isConnectionTypeSupported(ConnectionTypeProxy connectionType) {
    bool ret = BrimetoBrasatecCommonPINVOKE.ISensorProxy_isConnectionTypeSupported(swigCPtr, (int)connectionType);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual bool isConnectionParameterTypeSupported(ConnectionTypeProxy connectionType, ConnectionParameterTypeProxy connectionParameterType) {
    bool ret = BrimetoBrasatecCommonPINVOKE.ISensorProxy_isConnectionParameterTypeSupported(swigCPtr, (int)connectionType, (int)connectionParameterType);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual ConnectionTypeVector listSupportedConnectionTypes() {
    // Ownership is true, so the caller's vector wrapper deletes the native list when disposed; the
    // other list methods below do the same.
    ConnectionTypeVector ret = new ConnectionTypeVector(BrimetoBrasatecCommonPINVOKE.ISensorProxy_listSupportedConnectionTypes(swigCPtr), true);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual ConnectionParameterTypeVector listSupportedConnectionParameterTypes(ConnectionTypeProxy connectionType) {
    ConnectionParameterTypeVector ret = new ConnectionParameterTypeVector(BrimetoBrasatecCommonPINVOKE.ISensorProxy_listSupportedConnectionParameterTypes(swigCPtr, (int)connectionType), true);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual IConnectionParameterProxy createConnectionParameter(ConnectionParameterTypeProxy connectionParameterType) {
    // The new parameter is owned by the returned wrapper, which frees it on Dispose.
    IConnectionParameterProxy ret = new IConnectionParameterProxy(BrimetoBrasatecCommonPINVOKE.ISensorProxy_createConnectionParameter(swigCPtr, (int)connectionParameterType), true);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual void cancelConnect() {
    BrimetoBrasatecCommonPINVOKE.ISensorProxy_cancelConnect(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  /// <summary>
  /// Takes no mode. The overload below passes a DisconnectModeProxy, which the caller can check
  /// first with isSupported or listSupportedDisconnectModes.
  /// </summary>
  public virtual void disconnect() {
    BrimetoBrasatecCommonPINVOKE.ISensorProxy_disconnect__SWIG_0(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public virtual void connect(ConnectionSettingsProxy connectionSettings) {
    BrimetoBrasatecCommonPINVOKE.ISensorProxy_connect(swigCPtr, ConnectionSettingsProxy.getCPtr(connectionSettings));
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public virtual DisconnectModeVector listSupportedDisconnectModes() {
    DisconnectModeVector ret = new DisconnectModeVector(BrimetoBrasatecCommonPINVOKE.ISensorProxy_listSupportedDisconnectModes(swigCPtr), true);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual bool isSupported(DisconnectModeProxy disconnectMode) {
    bool ret = BrimetoBrasatecCommonPINVOKE.ISensorProxy_isSupported(swigCPtr, (int)disconnectMode);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public virtual void disconnect(DisconnectModeProxy disconnectMode) {
    BrimetoBrasatecCommonPINVOKE.ISensorProxy_disconnect__SWIG_1(swigCPtr, (int)disconnectMode);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

}

}
