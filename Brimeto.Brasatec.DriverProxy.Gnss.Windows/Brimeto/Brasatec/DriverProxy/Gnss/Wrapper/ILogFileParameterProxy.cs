/*
 * Wraps a native log-file parameter object in a managed class whose accessors get and set its file
 * path and file name through NativeBindings. After each native call, an exception left pending by
 * that call is rethrown. The base class receives an upcast pointer, while this class keeps its own
 * handle for its calls. Dispose deletes the native object only when this instance owns it, then
 * runs the base Dispose.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {
	using System;
	using System.Runtime.InteropServices;
	using App.Gnss;

public class ILogFileParameterProxy : ILogParameterProxy {
  private HandleRef swigCPtr;

  /// <summary>
  /// The base receives the pointer converted by ILogFileParameterProxy_SWIGSmartPtrUpcast, while
  /// swigCPtr keeps the unconverted pointer for this class's own native calls.
  /// </summary>
  internal ILogFileParameterProxy(IntPtr cPtr, bool cMemoryOwn) : base(NativeBindings.ILogFileParameterProxy_SWIGSmartPtrUpcast(cPtr), cMemoryOwn) {
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(ILogFileParameterProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ILogFileParameterProxy() {
    Dispose();
  }

  public override void Dispose() {
    lock(this) {
      // A zeroed handle marks the wrapper as released, so a second Dispose (explicit call, then
      // finalizer) deletes nothing twice.
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_ILogFileParameterProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
      base.Dispose();
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is ILogFileParameterProxy) {
      // Equality compares native pointers, so two wrappers of the same native object are equal.
      equal = (((ILogFileParameterProxy)obj).swigCPtr.Handle == this.swigCPtr.Handle);
    }
    return equal;
  }

  public override int GetHashCode() {
    // Equal handles give equal hashes, which keeps this consistent with Equals; a 64-bit pointer
    // is truncated to its low 32 bits.
    return (int)this.swigCPtr.Handle.ToInt64();
  }

  public virtual string getFilePath() {
    string ret = NativeBindings.ILogFileParameterProxy_getFilePath(swigCPtr);
    // A failure inside the native call surfaces here as a managed exception rather than a return
    // value.
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void setFilePath(string filePath) {
    NativeBindings.ILogFileParameterProxy_setFilePath(swigCPtr, filePath);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public virtual string getFileName() {
    string ret = NativeBindings.ILogFileParameterProxy_getFileName(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public virtual void setFileName(string fileName) {
    NativeBindings.ILogFileParameterProxy_setFileName(swigCPtr, fileName);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

}

}
