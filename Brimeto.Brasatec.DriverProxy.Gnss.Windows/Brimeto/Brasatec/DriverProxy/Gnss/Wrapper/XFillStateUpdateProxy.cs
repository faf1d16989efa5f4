using System;

namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

using System;
using System.Runtime.InteropServices;

/// <summary>
/// Wrapper class for BrasatecFillSateUpdate, which is used to update a XFil state
/// </summary>
public class XFillStateUpdateProxy : IDisposable {
  /// <summary>
  /// When cMemoryOwn is true, Dispose and the finalizer delete the native object; when false, the
  /// native side stays responsible for it.
  /// </summary>
  internal XFillStateUpdateProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetHandle(XFillStateUpdateProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~XFillStateUpdateProxy() {
    Dispose();
  }

  /// <summary>
  /// Idempotent: the handle is zeroed after the first call, so later calls and the finalizer do
  /// nothing.
  /// </summary>
  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          App.Gnss.NativeBindings.delete_XFillStateUpdateProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  /// <summary>
  /// Two proxies are equal when they wrap the same native pointer, even if they are distinct
  /// managed objects.
  /// </summary>
  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is XFillStateUpdateProxy) {
      equal = (((XFillStateUpdateProxy)obj).swigCPtr.Handle == swigCPtr.Handle);
    }
    return equal;
  }

  public override int GetHashCode() {
    // On 64-bit the pointer is truncated to 32 bits, so different pointers can share a hash code;
    // Equals still tells them apart.
    return (int)swigCPtr.Handle.ToInt64();
  }

  /// <summary>
  /// Create Fill state update wrapper instance for the given XFillState type
  /// </summary>
  /// <param name="state">The Fill state</param>
  public XFillStateUpdateProxy(XFillStateProxy state) : this(App.Gnss.NativeBindings.new_XFillStateUpdateProxy((int)state), true) {
    // Native errors are only recorded during the call, so they have to be checked and thrown right
    // after it returns.
    if (App.Gnss.NativeBindings.PendingException.HasPendingException) throw App.Gnss.NativeBindings.PendingException.TakePendingException();
  }

  /// <summary>
  /// Get the current Fill state
  /// </summary>
  /// <returns>The Fill state</returns>
  public XFillStateProxy getState() {
    int ret = App.Gnss.NativeBindings.XFillStateUpdateProxy_getState(swigCPtr);
    if (App.Gnss.NativeBindings.PendingException.HasPendingException) throw App.Gnss.NativeBindings.PendingException.TakePendingException();
    return (XFillStateProxy)ret;
  }

  private HandleRef swigCPtr;
  protected bool swigCMemOwn;
}
}
