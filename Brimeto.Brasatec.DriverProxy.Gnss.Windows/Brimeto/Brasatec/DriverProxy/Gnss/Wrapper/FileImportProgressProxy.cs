/*
 * Wraps a native progress object for a file import, holding one integer progress value behind
 * getter and setter calls into native code. Ownership, disposal, handle equality and the
 * pending-exception check after each native call work the same way as in the other wrappers here.
 */
using System;
using System.Runtime.InteropServices;
using App.Gnss;

namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {

public class FileImportProgressProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  internal FileImportProgressProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(FileImportProgressProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~FileImportProgressProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_FileImportProgressProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is FileImportProgressProxy)
      equal = (((FileImportProgressProxy)obj).swigCPtr.Handle == this.swigCPtr.Handle);
    return equal;
  }

  public override int GetHashCode() {
    return (int)this.swigCPtr.Handle.ToInt64();
  }

  public FileImportProgressProxy(int progress) : this(NativeBindings.new_FileImportProgressProxy__SWIG_0((int)progress), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public int getProgress() {
    int ret = NativeBindings.FileImportProgressProxy_getProgress(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  /// <summary>
  /// The value is passed to native code unchanged. No range is enforced on the managed side, so any
  /// limits come from the native setter.
  /// </summary>
  public void setProgress(int progress) {
		 NativeBindings.FileImportProgressProxy_setProgress(swigCPtr, (int)progress); 
    // Checking after the call surfaces a native failure from the setter as a managed exception
    // instead of letting it pass silently.
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

}

}
