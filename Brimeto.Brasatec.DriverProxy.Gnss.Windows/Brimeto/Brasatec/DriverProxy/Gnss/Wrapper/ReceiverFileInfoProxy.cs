/*
 * Wraps a native record of a receiver file with a name, a size and a created value. Each getter
 * and setter forwards to NativeBindings on the held handle and then rethrows any pending native
 * exception, so the values live only on the native side. Instances made by either public
 * constructor or by clone own their native record and free it in Dispose. Instances built through
 * the internal constructor may borrow a record instead. Equality and hashing follow the native
 * pointer, not the field values.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {
using System;
using System.Runtime.InteropServices;
using App.Gnss;

public class ReceiverFileInfoProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  internal ReceiverFileInfoProxy(global::System.IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  internal static HandleRef GetCPtr(ReceiverFileInfoProxy obj) {
    return (obj == null) ? new HandleRef(null, global::System.IntPtr.Zero) : obj.swigCPtr;
  }

  ~ReceiverFileInfoProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if (swigCPtr.Handle != global::System.IntPtr.Zero) {
        if (swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_ReceiverFileInfoProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, global::System.IntPtr.Zero);
      }
      global::System.GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) {
    ReceiverFileInfoProxy info = obj as ReceiverFileInfoProxy;
    if (info == null) {
      return false;
    }
    // Only pointers are compared. Two records with the same name, size and created value in
    // separate native copies, such as a clone and its source, are not equal.
    return info.swigCPtr.Handle.ToInt64() == swigCPtr.Handle.ToInt64();
  }

  public override int GetHashCode() {
    // Hashes the pointer to match Equals. A disposed wrapper holds a zero handle and hashes to 0.
    return (int)swigCPtr.Handle.ToInt64();
  }

  public ReceiverFileInfoProxy(string fileName, uint size, long created) : this(NativeBindings.new_ReceiverFileInfoProxy(fileName, size, created), true) {
    // If native construction recorded an error, the exception is thrown after the chained
    // constructor has already wrapped the pointer with ownership.
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  /// <summary>
  /// Copies from assignMe through native code. A null assignMe reaches native code as a zero handle
  /// through GetCPtr.
  /// </summary>
  public ReceiverFileInfoProxy(ReceiverFileInfoProxy assignMe) : this(NativeBindings.new_ReceiverFileInfoProxy__SWIG_1(ReceiverFileInfoProxy.GetCPtr(assignMe)), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public string getFileName() {
    string ret = NativeBindings.ReceiverFileInfoProxy_getFileName(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public void setFileName(string fileName) {
    NativeBindings.ReceiverFileInfoProxy_setFileName(swigCPtr, fileName);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public long getCreated() {
    long ret = NativeBindings.ReceiverFileInfoProxy_getCreated(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public void setCreated(long created) {
    NativeBindings.ReceiverFileInfoProxy_setCreated(swigCPtr, created);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public uint getSize() {
    uint ret = NativeBindings.ReceiverFileInfoProxy_getSize(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public void setSize(uint size) {
    NativeBindings.ReceiverFileInfoProxy_setSize(swigCPtr, size);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public ReceiverFileInfoProxy clone() {
    // The result owns the native clone, so disposing it frees the native clone.
    ReceiverFileInfoProxy ret = new ReceiverFileInfoProxy(NativeBindings.ReceiverFileInfoProxy_clone(swigCPtr), true);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

}

}
