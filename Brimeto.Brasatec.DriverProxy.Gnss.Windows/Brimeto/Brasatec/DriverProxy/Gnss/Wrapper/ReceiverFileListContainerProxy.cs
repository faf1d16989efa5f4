/*
 * Wraps a native container that pairs a list of receiver file descriptions with an
 * available-memory figure. It can be built from a ReceiverFileInfoVector and a memory value, with
 * no arguments, or as a copy of another container, and each public constructor leaves this wrapper
 * owning the native object. addReceiverFileInfo appends entries and clearReceiverFileList removes
 * them, while getList and getAvailableMemory read the state back. Each call goes through
 * NativeBindings and rethrows any exception the native side left pending.
 */
namespace Brimeto.Brasatec.DriverProxy.Gnss.Wrapper {
using System;
using System.Runtime.InteropServices;
using App.Gnss;

public class ReceiverFileListContainerProxy : IDisposable {
  private HandleRef swigCPtr;
  protected bool swigCMemOwn;

  internal ReceiverFileListContainerProxy(IntPtr cPtr, bool cMemoryOwn) {
    swigCMemOwn = cMemoryOwn;
    swigCPtr = new HandleRef(this, cPtr);
  }

  /// <summary>
  /// A null wrapper maps to a zero handle, so constructors such as the copy constructor can pass a
  /// null argument on to native code without a managed NullReferenceException.
  /// </summary>
  internal static HandleRef GetCPtr(ReceiverFileListContainerProxy obj) {
    return (obj == null) ? new HandleRef(null, IntPtr.Zero) : obj.swigCPtr;
  }

  ~ReceiverFileListContainerProxy() {
    Dispose();
  }

  public virtual void Dispose() {
    lock(this) {
      if(swigCPtr.Handle != IntPtr.Zero) {
        if(swigCMemOwn) {
          swigCMemOwn = false;
          NativeBindings.delete_ReceiverFileListContainerProxy(swigCPtr);
        }
        swigCPtr = new HandleRef(null, IntPtr.Zero);
      }
      GC.SuppressFinalize(this);
    }
  }

  public override bool Equals(object obj) {
    bool equal = false;
    if (obj is ReceiverFileListContainerProxy)
      equal = (((ReceiverFileListContainerProxy)obj).swigCPtr.Handle.ToInt64() == this.swigCPtr.Handle.ToInt64());
    return equal;
  }

  public override int GetHashCode() {
    // The 64-bit address is cast to int, which keeps its low 32 bits, so 0x100000005 hashes to 5.
    // Wrappers that Equals treats as equal share a handle and so share a hash.
    return (int)swigCPtr.Handle.ToInt64();
  }

  public ReceiverFileListContainerProxy(ReceiverFileInfoVector fileLists, long availableMemory) : this(NativeBindings.new_ReceiverFileListContainerProxy__SWIG_0(ReceiverFileInfoVector.GetCPtr(fileLists), availableMemory), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public ReceiverFileListContainerProxy() : this(NativeBindings.new_ReceiverFileListContainerProxy__SWIG_1(), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public ReceiverFileInfoVector getList() {
    // The returned vector is wrapped with ownership, so each call gives a separate
    // ReceiverFileInfoVector that deletes the native object it received when it is disposed.
    ReceiverFileInfoVector ret = new ReceiverFileInfoVector(NativeBindings.ReceiverFileListContainerProxy_getList(swigCPtr), true);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public ReceiverFileListContainerProxy(ReceiverFileListContainerProxy copyMe) : this(NativeBindings.new_ReceiverFileListContainerProxy__SWIG_2(ReceiverFileListContainerProxy.GetCPtr(copyMe)), true) {
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public long getAvailableMemory() {
    long ret = NativeBindings.ReceiverFileListContainerProxy_getAvailableMemory(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
    return ret;
  }

  public void addReceiverFileInfo(ReceiverFileInfoProxy receiverFileInfo) {
    // Only the native handle of receiverFileInfo is passed, and nothing here changes that
    // wrapper's own ownership flag.
    NativeBindings.ReceiverFileListContainerProxy_addReceiverFileInfo(swigCPtr, ReceiverFileInfoProxy.GetCPtr(receiverFileInfo));
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public void clearReceiverFileList() {
    NativeBindings.ReceiverFileListContainerProxy_clearReceiverFileList(swigCPtr);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

  public void setAvailableMemory(long availableMemory) {
    NativeBindings.ReceiverFileListContainerProxy_setAvailableMemory(swigCPtr, availableMemory);
    if (NativeBindings.PendingException.HasPendingException) throw NativeBindings.PendingException.TakePendingException();
  }

}

}
