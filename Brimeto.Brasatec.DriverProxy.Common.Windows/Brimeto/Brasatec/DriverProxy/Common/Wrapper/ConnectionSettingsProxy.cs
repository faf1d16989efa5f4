/*
 * Wraps a native connection settings object built from a connection type and, optionally, a vector
 * of connection parameters. Queries pass the stored handle to BrimetoBrasatecCommonPINVOKE,
 * converting enum arguments to int, and rethrow any exception the native side left pending.
 * Equality and hashing follow the native pointer. The returned wrappers differ in ownership: a
 * single parameter is borrowed, while the parameter vector is owned by the caller.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Wrapper {

using System;
using System.Runtime.InteropServices;

public class ConnectionSettingsProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  public ConnectionSettingsProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  public static HandleRef getCPtr(ConnectionSettingsProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ConnectionSettingsProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero && swigCMemOwn) {
        swigCMemOwn = false;
        BrimetoBrasatecCommonPINVOKE.delete_ConnectionSettingsProxy(swigCPtr);
      }
      swigCPtr = new HandleRef(null, IntPtr.Zero);
      GC.SuppressFinalize(this);
    }
  }

  /// <summary>
  /// Two wrappers are equal only when they hold the same native address. Separate settings with
  /// identical contents therefore compare unequal, and wrappers disposed to a zero handle compare
  /// equal to each other.
  /// </summary>
  public override bool Equals(object obj) {
    if (obj == null) {
      return false;
    }
    ConnectionSettingsProxy toCompare = obj as ConnectionSettingsProxy;
    if (toCompare == null) {
      return false;
    }

    return (swigCPtr.Handle.ToInt64() == toCompare.swigCPtr.Handle.ToInt64());
  }

  public override int GetHashCode() {
    // Truncates the 64-bit address to int. Equal handles still give equal hashes, which keeps this
    // consistent with Equals.
    return (int)swigCPtr.Handle.ToInt64();
  }

  public ConnectionSettingsProxy(ConnectionTypeProxy connectionType) : this(BrimetoBrasatecCommonPINVOKE.new_ConnectionSettingsProxy__SWIG_0((int)connectionType), true) {
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  /// <summary>
  /// The vector's handle is passed to native code. A null vector becomes a zero handle through
  /// getCPtr.
  /// </summary>
  public ConnectionSettingsProxy(ConnectionTypeProxy connectionType, IConnectionParameterVector parameter) : this(BrimetoBrasatecCommonPINVOKE.new_ConnectionSettingsProxy__SWIG_1((int)connectionType, IConnectionParameterVector.getCPtr(parameter)), true) {
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
  }

  public ConnectionTypeProxy getConnectionType() {
    ConnectionTypeProxy ret = (ConnectionTypeProxy)BrimetoBrasatecCommonPINVOKE.ConnectionSettingsProxy_getConnectionType(swigCPtr);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public IConnectionParameterProxy getConnectionParameter(ConnectionParameterTypeProxy connectionParameterType) {
    // Wrapped without ownership, so disposing the returned parameter never deletes the native
    // object it points to.
    IConnectionParameterProxy ret = new IConnectionParameterProxy(BrimetoBrasatecCommonPINVOKE.ConnectionSettingsProxy_getConnectionParameter(swigCPtr, (int)connectionParameterType), false);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public bool hasConnectionParameter(ConnectionParameterTypeProxy connectionParameterType) {
    bool ret = BrimetoBrasatecCommonPINVOKE.ConnectionSettingsProxy_hasConnectionParameter(swigCPtr, (int)connectionParameterType);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

  public IConnectionParameterVector getConnectionParameters() {
    // Wrapped with ownership, so the caller's vector deletes the native vector on Dispose or
    // finalization.
    IConnectionParameterVector ret = new IConnectionParameterVector(BrimetoBrasatecCommonPINVOKE.ConnectionSettingsProxy_getConnectionParameters(swigCPtr), true);
    if (BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Pending) throw BrimetoBrasatecCommonPINVOKE.SWIGPendingException.Retrieve();
    return ret;
  }

}

}
