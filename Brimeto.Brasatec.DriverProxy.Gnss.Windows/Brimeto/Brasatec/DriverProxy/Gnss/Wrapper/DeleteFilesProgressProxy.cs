/*
 * Wraps a native progress object for a file-deletion operation, holding one integer progress value
 * that is read and written through native calls. The public constructor allocates a new native
 * object and owns it. The internal constructor adopts an existing pointer with whatever ownership
 * flag the caller passes. After every native call, any exception the native side left pending is
 * rethrown here.
 */
using System;
using System.Runtime.InteropServices;
using App.Gnss;

namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

public class DeleteFilesProgressProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  internal DeleteFilesProgressProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    // HandleRef ties the pointer to this wrapper, so the wrapper stays reachable, and its
    // finalizer cannot free the native object, while a native call that uses the handle is
    // running.
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(DeleteFilesProgressProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~DeleteFilesProgressProxy() {
    Dispose();
  }

  /// <summary>
  /// Only an owning wrapper deletes the native object. The handle is then zeroed, so a second call,
  /// such as the finalizer after an explicit Dispose, does nothing.
  /// </summary>
  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_DeleteFilesProgressProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is DeleteFilesProgressProxy)
      equal = (((DeleteFilesProgressProxy)obj).swigCPtr.Handle == this.swigCPtr.Handle);
    return equal;
  }

  public override int GetHashCode() {
    // The cast keeps only the low 32 bits of the pointer in the default unchecked context, so two
    // different handles can share a hash code; Equals still tells them apart.
    return (int)this.swigCPtr.Handle.ToInt64();
  }

  public DeleteFilesProgressProxy(int progress) : this(NativeBindings.new_DeleteFilesProgressProxy__SWIG_0((int)progress), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public int getProgress() {
    int ret = NativeBindings.DeleteFilesProgressProxy_getProgress(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public void setProgress(int progress) {
		 NativeBindings.DeleteFilesProgressProxy_setProgress(swigCPtr, (int)progress); 
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

}

}
